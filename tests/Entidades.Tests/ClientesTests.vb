Imports Addons.ERP.Primavera.Entidades
Imports Xunit

''' <summary>The customers importer (IEClientes) driven as its window drives it.</summary>
Public Class ClientesTests

    ''' <summary>
    ''' Header row pasted by most tests: the key column, one field of the object and one user field,
    ''' tab-separated as text copied from a spreadsheet is.
    ''' </summary>
    Private Const Cabecalhos As String = "Cliente" & vbTab & "Nome" & vbTab & "CDU_Segmento"

    ''' <summary>
    ''' Builds the importer on the environment's engine and SMO and requires Inicializar to succeed,
    ''' since every later call in these tests works on the table it builds.
    ''' </summary>
    Private Shared Function Novo(A As Ambiente) As IEClientes
        Dim I As New IEClientes(A.Erp, A.SMO)
        Assert.True(I.Inicializar())
        Return I
    End Function

    ''' <summary>
    ''' The first line passed is the header row; the lines go to the clipboard through the
    ''' environment and are pasted into a fresh importer, and Colar must return True.
    ''' </summary>
    Private Shared Function Colado(A As Ambiente, ParamArray Linhas() As String) As IEClientes
        Dim I As IEClientes = Novo(A)
        A.Copiar(Linhas)
        Assert.True(I.Colar())
        Return I
    End Function

    ''' <summary>
    ''' Finds the row of one customer code by a DataTable filter; Single fails the test on zero or
    ''' duplicate matches. The code is quoted into the filter, so codes used here must hold no
    ''' quote.
    ''' </summary>
    Private Shared Function Linha(I As IEClientes, Cliente As String) As DataRow
        Return I.Tabela.Select("Cliente = '" & Cliente & "'").Single()
    End Function

    ''' <summary>
    ''' Reads the row's status column back as the importer's state enum.
    ''' </summary>
    Private Shared Function Estado(I As IEClientes, Cliente As String) As Importador.EnumEstado
        Return CType(Linha(I, Cliente)("Estado_"), Importador.EnumEstado)
    End Function

    ''' <summary>
    ''' Inicializar builds the columns from the object's fields and its CDU_ user fields, adds the
    ''' status columns Estado_ and Mensagem_, and takes each type, length and caption from SMO.
    ''' </summary>
    <Fact>
    Public Sub Inicializar_ColunasDoObjectoECamposDeUtilizador_ComprimentosDoSMO()
        Ambiente.Executar(
            Sub(A)
                Dim Colunas As DataColumnCollection = Novo(A).Tabela.Columns
                For Each Nome In {"Cliente", "Nome", "Pais", "AutoFacturacao", "CDU_Segmento", "Estado_", "Mensagem_"}
                    Assert.True(Colunas.Contains(Nome), Nome)
                Next
                ' The object's user-field collection and edit-mode flag are not values to import,
                ' so they must not become columns.
                Assert.False(Colunas.Contains("CamposUtil") OrElse Colunas.Contains("EmModoEdicao"))
                Assert.Equal(GetType(Boolean), Colunas("AutoFacturacao").DataType)
                Assert.Equal(50, Colunas("Nome").MaxLength)
                ' The caption carries the SQL type and length: a 50-character NVarChar name shows
                ' as "Nome {NVarChar(50)}".
                Assert.Equal("Nome {NVarChar(50)}", Colunas("Nome").Caption)
                Assert.Equal(20, Colunas("CDU_Segmento").MaxLength)
            End Sub)
    End Sub

    ''' <summary>
    ''' The sample company holds three customers; a row just loaded matches the ERP, so its state is
    ''' Ok.
    ''' </summary>
    <Fact>
    Public Sub ObterDoERP_CarregaOsClientesDaEmpresa()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Novo(A)
                Assert.True(I.ObterDoERP())
                Assert.Equal(3, I.Tabela.Rows.Count)
                Assert.Equal("Cliente Exemplo Dois, S.A.", Linha(I, "C002")("Nome"))
                Assert.Equal(Importador.EnumEstado.Ok, Estado(I, "C002"))
            End Sub)
    End Sub

    ''' <summary>
    ''' Colar compares each pasted row with the stored customer: C001 is identical and stays Ok,
    ''' C002 and C003 differ in name or segment and get Atualiza, and C009 is unknown and gets
    ''' Insere.
    ''' </summary>
    <Fact>
    Public Sub Colar_MarcaNovosAlteradosEIguais()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Colado(A, Cabecalhos,
                    "C001" & vbTab & "Cliente Exemplo Um, Lda." & vbTab & "Retalho",
                    "C002" & vbTab & "Outro Nome, S.A." & vbTab & "Industria",
                    "C003" & vbTab & "Cliente Espanhol, S.L." & vbTab & "Grossista",
                    "C009" & vbTab & "Cliente Novo" & vbTab & "Retalho")
                Assert.Equal(Importador.EnumEstado.Ok, Estado(I, "C001"))
                Assert.Equal(Importador.EnumEstado.Atualiza, Estado(I, "C002"))
                Assert.Equal(Importador.EnumEstado.Atualiza, Estado(I, "C003"))
                Assert.Equal(Importador.EnumEstado.Insere, Estado(I, "C009"))
                ' Fac_Local was not pasted, yet the C002 row holds it, so columns missing from the
                ' paste are filled from the stored record.
                Assert.Equal("Lisboa", Linha(I, "C002")("Fac_Local"))
            End Sub)
    End Sub

    ''' <summary>
    ''' Without the key column no row can be matched, so Colar returns False and the single row is
    ''' flagged Erro with a message naming that column.
    ''' </summary>
    <Fact>
    Public Sub Colar_SemColunaChave_LinhaEmErro()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Novo(A)
                A.Copiar("Nome" & vbTab & "CDU_Segmento", "Cliente Sem Código" & vbTab & "Retalho")
                Assert.False(I.Colar())
                Dim Unica As DataRow = I.Tabela.Rows.Cast(Of DataRow).Single()
                Assert.Equal(Importador.EnumEstado.Erro, CType(Unica("Estado_"), Importador.EnumEstado))
                Assert.Contains("Cliente", CStr(Unica("Mensagem_")))
            End Sub)
    End Sub

    ''' <summary>
    ''' The company is reopened through a second engine so the asserts read what was committed, not
    ''' the importer's objects in memory.
    ''' </summary>
    <Fact>
    Public Sub ProcessarAtualizacao_GravaNovosEAlterados()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Colado(A, Cabecalhos,
                    "C002" & vbTab & "Outro Nome, S.A." & vbTab & "Industria",
                    "C009" & vbTab & "Cliente Novo" & vbTab & "Retalho")
                Assert.True(I.ProcessarAtualizacao(False))
                Dim Clientes = A.Abrir().Comercial.Clientes
                Assert.Equal("Outro Nome, S.A.", Clientes.Edita("C002").Nome)
                ' A field left out of the paste survives the update, so the row is written over
                ' the stored customer rather than replacing it.
                Assert.Equal("Lisboa", Clientes.Edita("C002").Fac_Local)
                Assert.Equal("Cliente Novo", Clientes.Edita("C009").Nome)
                ' User fields are written through the entity's CamposUtil collection.
                Assert.Equal("Retalho", Clientes.Edita("C009").CamposUtil("CDU_Segmento").Valor)
            End Sub)
    End Sub

    ''' <summary>
    ''' Simulação runs the whole update and keeps nothing: neither the importer's engine (A.Erp) nor
    ''' a newly opened one sees the new customer or the changed name.
    ''' </summary>
    <Fact>
    Public Sub ProcessarAtualizacao_Simulacao_NaoGrava()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Colado(A, Cabecalhos,
                    "C002" & vbTab & "Outro Nome, S.A." & vbTab & "Industria",
                    "C009" & vbTab & "Cliente Novo" & vbTab & "Retalho")
                I.TipoTransacao = ImportadorEntidade.TipoTransacaoEnum.Simulação
                Assert.True(I.ProcessarAtualizacao(False))
                For Each Motor In {A.Erp, A.Abrir()}
                    Assert.False(Motor.Comercial.Clientes.Existe("C009"))
                    Assert.Equal("Cliente Exemplo Dois, S.A.", Motor.Comercial.Clientes.Edita("C002").Nome)
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' The row with an empty code fails validation. By default that error stops the whole update,
    ''' so C009 is not written either; with IgnoraEntidadesComErro the same call writes C009 and
    ''' leaves the empty row flagged Erro.
    ''' </summary>
    <Fact>
    Public Sub ProcessarAtualizacao_LinhaInvalida_ParaOuEIgnoradaPelaOpcao()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Colado(A, Cabecalhos,
                    "C009" & vbTab & "Cliente Novo" & vbTab & "Retalho",
                    "" & vbTab & "Cliente Sem Código" & vbTab & "Retalho")

                Assert.False(I.ProcessarAtualizacao(False))
                Assert.False(A.Abrir().Comercial.Clientes.Existe("C009"))
                ' Linha finds the row with the empty code by filtering on an empty string.
                Assert.Equal(Importador.EnumEstado.Erro, Estado(I, ""))
                Assert.Contains("Cliente", CStr(Linha(I, "")("Mensagem_")))

                I.IgnoraEntidadesComErro = True
                Assert.True(I.ProcessarAtualizacao(False))
                Assert.True(A.Abrir().Comercial.Clientes.Existe("C009"))
                Assert.Equal(Importador.EnumEstado.Erro, Estado(I, ""))
            End Sub)
    End Sub

    ''' <summary>
    ''' Removing every loaded row deletes the customers in the ERP and drops the rows from the
    ''' table, so both end empty.
    ''' </summary>
    <Fact>
    Public Sub ProcessarRemocao_RemoveTodasAsLinhas()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Novo(A)
                Assert.True(I.ObterDoERP())
                Assert.True(I.ProcessarRemocao(I.Tabela.Select()))
                Assert.Equal(0, I.Tabela.Rows.Count)
                Assert.True(A.Abrir().Consulta("SELECT Cliente FROM Clientes").Vazia())
            End Sub)
    End Sub

    ''' <summary>
    ''' ObterDoERPDiff reloads into TabelaDiff and compares it with Tabela: C003, removed from the
    ''' table, counts as new, and C002, renamed in the table, counts as altered.
    ''' </summary>
    <Fact>
    Public Sub ObterDoERPDiff_EncontraLinhasNovasEAlteradas()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Novo(A)
                Assert.True(I.ObterDoERP())
                Linha(I, "C002")("Nome") = "Nome Mudado"
                I.Tabela.Rows.Remove(Linha(I, "C003"))

                Assert.True(I.ObterDoERPDiff())
                ' Both diff dictionaries are keyed by row index in TabelaDiff; DiffLinhasAlteradas
                ' maps that index to the index of the matching row in Tabela.
                Dim IndiceDiff = Function(Cliente As String) I.TabelaDiff.Rows.IndexOf(I.TabelaDiff.Select("Cliente = '" & Cliente & "'").Single())
                Assert.Equal({IndiceDiff("C003")}, I.DiffLinhasNovas.Keys)
                Assert.Equal({IndiceDiff("C002")}, I.DiffLinhasAlteradas.Keys)
                Assert.Equal(I.Tabela.Rows.IndexOf(Linha(I, "C002")), I.DiffLinhasAlteradas(IndiceDiff("C002")))
            End Sub)
    End Sub

    ''' <summary>
    ''' After an import the table and the ERP agree, so the diff finds no altered row.
    ''' </summary>
    <Fact>
    Public Sub ObterDoERPDiff_DepoisDeImportar_NenhumaLinhaAlterada()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Colado(A, "Cliente" & vbTab & "Nome", "C009" & vbTab & "Cliente Novo")
                Assert.True(I.ProcessarAtualizacao(False))
                Assert.True(I.ObterDoERPDiff())
                Assert.Empty(I.DiffLinhasAlteradas)
            End Sub)
    End Sub

    ''' <summary>
    ''' A first load shows the segment read from the ERP. The second importer pastes only code and
    ''' name: C002 is then Ok because its segment comes from the ERP, and the update keeps C001's
    ''' stored segment.
    ''' </summary>
    <Fact>
    Public Sub CamposDeUtilizador_LidosDoERPEMantidosAoColarSemEles()
        Ambiente.Executar(
            Sub(A)
                Dim I As IEClientes = Novo(A)
                Assert.True(I.ObterDoERP())
                Assert.Equal("Industria", Linha(I, "C002")("CDU_Segmento"))

                I = Colado(A, "Cliente" & vbTab & "Nome",
                    "C001" & vbTab & "Outro Nome, Lda.",
                    "C002" & vbTab & "Cliente Exemplo Dois, S.A.")
                Assert.Equal(Importador.EnumEstado.Ok, Estado(I, "C002"))
                Assert.True(I.ProcessarAtualizacao(False))
                Assert.Equal("Retalho", A.Abrir().Comercial.Clientes.Edita("C001").CamposUtil("CDU_Segmento").Valor)
            End Sub)
    End Sub

End Class

''' <summary>The contact lines importer (IELinhasContactoEntidades): a pasted line is saved.</summary>
Public Class LinhasContactoEntidadesTests

    ''' <summary>
    ''' Contact CT01 is first saved through the CRM; the pasted line links it to entity C001 of type
    ''' C with contact type COM, and reopening shows exactly one entity line holding those three
    ''' values.
    ''' </summary>
    <Fact>
    Public Sub ProcessarAtualizacao_GravaALinhaNoContacto()
        Ambiente.Executar(
            Sub(A)
                A.Erp.CRM.Contactos.Actualiza(New Interop.CrmBE900.CrmBEContacto With {.Contacto = "CT01", .Nome = "Ana Exemplo"})
                Dim I As New IELinhasContactoEntidades(A.Erp, A.SMO)
                Assert.True(I.Inicializar())
                A.Copiar("IDContacto" & vbTab & "TipoEntidade" & vbTab & "Entidade" & vbTab & "TipoContacto", "CT01" & vbTab & "C" & vbTab & "C001" & vbTab & "COM")
                Assert.True(I.Colar())
                Assert.True(I.ProcessarAtualizacao(False))
                Dim Gravada = A.Abrir().CRM.Contactos.Edita("CT01").LinhasEntidade.Single()
                Assert.Equal({"C", "C001", "COM"}, {Gravada.TipoEntidade, Gravada.Entidade, Gravada.TipoContacto})
            End Sub)
    End Sub

End Class

''' <summary>The journals importer (IEDiarios): its load from the ERP.</summary>
Public Class DiariosTests

    ''' <summary>
    ''' The load fills the counter columns from the NumeradoresDiarios table, whose first row gets
    ''' Numerador06 = 6 before loading; the single journal shows that 6 and a 0 for Numerador07.
    ''' </summary>
    <Fact>
    Public Sub ObterDoERP_CarregaOsDiariosComOsNumeradores()
        Ambiente.Executar(
            Sub(A)
                A.Erp.Empresa.Tabela("NumeradoresDiarios").Rows(0)("Numerador06") = 6
                Dim I As New IEDiarios(A.Erp, A.SMO)
                Assert.True(I.Inicializar())
                Assert.True(I.ObterDoERP())
                Dim Unica As DataRow = I.Tabela.Rows.Cast(Of DataRow).Single()
                Assert.Equal("Diário Geral", Unica("Descricao"))
                Assert.Equal(3, Unica("Numerador01"))
                Assert.Equal(1, Unica("Numerador02"))
                Assert.Equal({6, 0}, {Unica("Numerador06"), Unica("Numerador07")})
            End Sub)
    End Sub

End Class
