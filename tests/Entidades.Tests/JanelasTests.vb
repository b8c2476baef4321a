Imports System.Windows.Forms
Imports Addons.ERP.Primavera.Entidades
Imports Xunit

''' <summary>
''' The add-on's two windows, built as its entries build them once the licence check passes (it
''' refuses here), and driven through their commands.
''' </summary>
Public Class JanelasTests

    ''' <summary>
    ''' Collects the leaves depth-first in display order; inner nodes only group names and carry no
    ''' importer in Tag.
    ''' </summary>
    Private Shared Function Folhas(Nos As TreeNodeCollection) As List(Of TreeNode)
        Dim Resultado As New List(Of TreeNode)
        For Each No As TreeNode In Nos
            If No.Nodes.Count = 0 Then Resultado.Add(No) Else Resultado.AddRange(Folhas(No.Nodes))
        Next
        Return Resultado
    End Function

    ''' <summary>
    ''' Opening the window fills Importadores with one instance of each concrete ImportadorEntidade
    ''' subclass (82 distinct types), orders it so each importer follows those whose data it refers
    ''' to, and builds a tree whose leaves are those importers.
    ''' </summary>
    <Fact>
    Public Sub Entidades_CriaTodosOsImportadoresPelaOrdemDeDependencia_NaArvoreDosSeusNomes()
        Ambiente.Executar(
            Sub(A)
                Using F As New FormImportadorEntidades With {.ERP = A.Erp, .SMO = A.SMO}
                    F.Show()
                    Dim Tipos = F.Importadores.Select(Function(I) I.GetType()).ToList()
                    ' Found by reflection, so an importer class the window does not create makes
                    ' the set comparison fail.
                    Dim Todos = GetType(ImportadorEntidade).Assembly.GetTypes().Where(Function(T) T.IsSubclassOf(GetType(ImportadorEntidade)) AndAlso Not T.IsAbstract)
                    Assert.Equal(82, Tipos.Distinct().Count())
                    Assert.Equal(Todos.OrderBy(Function(T) T.Name), Tipos.OrderBy(Function(T) T.Name))

                    ' Each pair is (prerequisite, dependent): currencies come before article
                    ' currencies, and countries and zones before customers.
                    For Each Par In {({GetType(IEMoedas), GetType(IEArtigoMoedas)}), ({GetType(IEPaises), GetType(IEClientes)}),
                                     ({GetType(IEZonas), GetType(IEClientes)}), ({GetType(IEFamilia), GetType(IESubFamilia)}),
                                     ({GetType(IESubFamilia), GetType(IEArtigos)}), ({GetType(IEArtigos), GetType(IEArtigoMoedas)}),
                                     ({GetType(IEIdiomas), GetType(IEArtigosIdiomas)}), ({GetType(IEArtigos), GetType(IEArtigoCliente)}),
                                     ({GetType(IEClientes), GetType(IEMoradasAlternativasClientes)}), ({GetType(IEApolices), GetType(IEFuncionarios)}),
                                     ({GetType(IEPlanoContas), GetType(IEContasPlanosAlternativos)}), ({GetType(IEDocumentosVenda), GetType(IESeriesVendas)}),
                                     ({GetType(IEContactos), GetType(IELinhasContactoEntidades)})}
                        Assert.True(Tipos.IndexOf(Par(0)) < Tipos.IndexOf(Par(1)), Par(0).Name & " antes de " & Par(1).Name)
                    Next

                    Dim Arvore = Folhas(F.TreeViewImportadores.Nodes)
                    ' The leaves, sorted by list position, must equal the list, so each importer
                    ' has exactly one leaf and no leaf is extra.
                    Assert.Equal(F.Importadores, Arvore.Select(Function(No) CType(No.Tag, ImportadorEntidade)).OrderBy(Function(I) F.Importadores.IndexOf(I)))
                    ' A leaf's full path with the tree's separator turned into "|" must equal the
                    ' importer's Nome, so a name such as "A|B" gives a branch A holding a leaf B.
                    Assert.All(Arvore, Sub(No) Assert.Equal(CType(No.Tag, ImportadorEntidade).Nome, No.FullPath.Replace(F.TreeViewImportadores.PathSeparator, "|")))
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Selecting the customers leaf makes it the current importer and shows it in the options grid;
    ''' the window's buttons then load, paste, validate and import, as a user would.
    ''' </summary>
    <Fact>
    Public Sub Entidades_Clientes_ObtemDoERPColaValidaEImporta()
        Ambiente.Executar(
            Sub(A)
                Using F As New FormImportadorEntidades With {.ERP = A.Erp, .SMO = A.SMO}
                    F.Show()
                    F.TreeViewImportadores.SelectedNode = Folhas(F.TreeViewImportadores.Nodes).Single(Function(No) TypeOf No.Tag Is IEClientes)
                    Assert.IsType(Of IEClientes)(F.ImportadorAtual)
                    Assert.Same(F.ImportadorAtual, F.PropertyGridOpcoes.SelectedObject)

                    F.BarButtonItemObterDoERP.PerformClick()
                    Assert.Equal(3, F.GridViewPrincipal.RowCount)
                    Assert.Equal("C001", F.GridViewPrincipal.GetDataRow(0)("Cliente"))

                    A.Copiar("Cliente" & vbTab & "Nome" & vbTab & "CDU_Segmento",
                             "C009" & vbTab & "Cliente Novo" & vbTab & "Retalho",
                             "C002" & vbTab & "Outro Nome, S.A." & vbTab & "Industria")
                    F.BarButtonItemColar.PerformClick()
                    ' Pasting replaces the three loaded rows, so the grid holds only the two
                    ' pasted lines, with C009 first as Insere.
                    Assert.Equal(2, F.GridViewPrincipal.RowCount)
                    Assert.Equal(Importador.EnumEstado.Insere, CType(F.GridViewPrincipal.GetDataRow(0)("Estado_"), Importador.EnumEstado))

                    F.BarButtonItemValidar.PerformClick()
                    F.BarButtonItemImportar.PerformClick()
                    ' The status bar reports the end of the import; the ERP is then checked
                    ' through a newly opened engine.
                    Assert.Equal("Importar: concluído.", F.BarStaticItemMensagem.Caption)
                    Dim Clientes = A.Abrir().Comercial.Clientes
                    Assert.Equal("Cliente Novo", Clientes.Edita("C009").Nome)
                    Assert.Equal("Outro Nome, S.A.", Clientes.Edita("C002").Nome)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' The documents window offers seven importers, each with its own key fields. Vendas fills the
    ''' type and series lists from the ERP and preselects FA and A, and Contabilidade shows its own
    ''' panel with year, journal, number and entry-type keys.
    ''' </summary>
    <Fact>
    Public Sub Documentos_ObtemDoERPPelasChavesDasListasDoImportador()
        Ambiente.Executar(
            Sub(A)
                Using F As New FormImportadorDocumentos With {.ERP = A.Erp, .SMO = A.SMO}
                    F.Show()
                    Assert.Equal(7, F.Importadores.Count)
                    F.ListBoxImportadores.SelectedItem = "Vendas"
                    Assert.Equal("FA", F.ComboBoxEditTipoDoc.EditValue)
                    Assert.Equal("A", F.ComboBoxEditSerie.EditValue)
                    F.TextEditNumDoc.EditValue = "1"
                    F.BarButtonItemObterDoERP.PerformClick()
                    ' One grid row per document line, read back by row handle.
                    Assert.Equal({"A001", "A002"}, Enumerable.Range(0, F.GridViewPrincipal.RowCount).Select(Function(h) CStr(F.GridViewPrincipal.GetDataRow(h)("L_Artigo"))))

                    F.ListBoxImportadores.SelectedItem = "Contabilidade"
                    Assert.True(F.PanelContabilidade.Visible)
                    Assert.Equal({"2023", "2024"}, F.ComboBoxEditAno.Properties.Items.Cast(Of String))
                    F.ComboBoxEditAno.EditValue = "2024"
                    F.ComboBoxEditDiario.EditValue = "2"
                    F.TextEditNumDiario.EditValue = "1"
                    F.ComboBoxEditTipoLancamento.EditValue = "000"
                    F.BarButtonItemObterDoERP.PerformClick()
                    Assert.Equal({"2111", "71"}, Enumerable.Range(0, F.GridViewPrincipal.RowCount).Select(Function(h) CStr(F.GridViewPrincipal.GetDataRow(h)("L_Conta"))))
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' The two lines share every header value, so they form one sale; number 0 lets the series
    ''' number it, and the next free number is 3, where the asserts look for it.
    ''' </summary>
    <Fact>
    Public Sub Documentos_ColaEImportaUmaVendaDeDuasLinhas()
        Ambiente.Executar(
            Sub(A)
                Using F As New FormImportadorDocumentos With {.ERP = A.Erp, .SMO = A.SMO}
                    F.Show()
                    F.ListBoxImportadores.SelectedItem = "Vendas"
                    A.Copiar(String.Join(vbTab, "C_Filial", "C_Tipodoc", "C_Serie", "C_TipoEntidade", "C_Entidade", "C_NumDoc", "L_Artigo", "L_Quantidade"),
                             String.Join(vbTab, "000", "FA", "A", "C", "C002", "0", "A001", "4"),
                             String.Join(vbTab, "000", "FA", "A", "C", "C002", "0", "A002", "6"))
                    F.BarButtonItemColar.PerformClick()
                    Assert.Equal(2, F.GridViewPrincipal.RowCount)
                    F.BarButtonItemImportar.PerformClick()
                    Assert.Equal("Importar: concluído.", F.BarStaticItemMensagem.Caption)
                    Dim Documento = A.Abrir().Comercial.Vendas.Edita("000", "FA", "A", 3)
                    Assert.Equal("C002", Documento.Entidade)
                    Assert.Equal({4.0, 6.0}, Documento.Linhas.Select(Function(L) L.Quantidade))
                End Using
            End Sub)
    End Sub

End Class
