Imports Addons.ERP.Primavera.Entidades
Imports Xunit

''' <summary>The sales documents importer (IDVendas) driven as its window drives it.</summary>
Public Class VendasTests

    ''' <summary>
    ''' C_ columns hold the document header and L_ columns its lines; each pasted line repeats the
    ''' header values.
    ''' </summary>
    Private Const Cabecalhos As String = "C_Filial" & vbTab & "C_Tipodoc" & vbTab & "C_Serie" & vbTab & "C_TipoEntidade" & vbTab &
        "C_Entidade" & vbTab & "C_NumDoc" & vbTab & "L_Artigo" & vbTab & "L_Quantidade"

    ''' <summary>
    ''' Builds one tab-separated line of document type FA, series A, branch 000 and entity type C,
    ''' with number 0 so the series numbers the document on paste.
    ''' </summary>
    Private Shared Function Linha(Entidade As String, Artigo As String, Quantidade As Integer) As String
        Return String.Join(vbTab, "000", "FA", "A", "C", Entidade, "0", Artigo, Quantidade)
    End Function

    Private Shared Function Novo(A As Ambiente) As IDVendas
        Dim I As New IDVendas(A.Erp, A.SMO)
        Assert.True(I.Inicializar())
        Return I
    End Function

    ''' <summary>
    ''' The header row is placed before the given lines, and all are pasted into a fresh importer.
    ''' </summary>
    Private Shared Function Colado(A As Ambiente, ParamArray Linhas() As String) As IDVendas
        Dim I As IDVendas = Novo(A)
        A.Copiar({Cabecalhos}.Concat(Linhas).ToArray())
        Assert.True(I.Colar())
        Return I
    End Function

    ''' <summary>
    ''' Besides the pasted columns the table holds C_Data, L_Descricao and L_PrecUnit; types and
    ''' lengths come from SMO, so the number is Integer and the quantity Double.
    ''' </summary>
    <Fact>
    Public Sub Inicializar_ColunasDoCabecalhoEDaLinha_ComprimentosDoSMO()
        Ambiente.Executar(
            Sub(A)
                Dim Colunas As DataColumnCollection = Novo(A).Tabela.Columns
                For Each Nome In Cabecalhos.Split(CChar(vbTab)).Concat({"C_Data", "L_Descricao", "L_PrecUnit", "Estado_", "Mensagem_"})
                    Assert.True(Colunas.Contains(Nome), Nome)
                Next
                Assert.Equal(GetType(Integer), Colunas("C_NumDoc").DataType)
                Assert.Equal(GetType(Double), Colunas("L_Quantidade").DataType)
                Assert.Equal(12, Colunas("C_Entidade").MaxLength)
                Assert.Equal(100, Colunas("L_Descricao").MaxLength)
            End Sub)
    End Sub

    ''' <summary>
    ''' Document FA A 1 has two lines, each a row repeating header values such as C_Entidade; a
    ''' number with no document loads no rows and still returns True.
    ''' </summary>
    <Fact>
    Public Sub ObterDoERP_CarregaUmaLinhaPorLinhaDoDocumento()
        Ambiente.Executar(
            Sub(A)
                Dim I As IDVendas = Novo(A)
                Assert.True(I.ObterDoERP("FA", "A", 1))
                Assert.Equal({"A001", "A002"}, I.Tabela.Rows.Cast(Of DataRow).Select(Function(L) CStr(L("L_Artigo"))))
                Assert.All(I.Tabela.Rows.Cast(Of DataRow), Sub(L) Assert.Equal("C001", L("C_Entidade")))
                Assert.Equal(10.0, I.Tabela.Rows(0)("L_Quantidade"))
                Assert.True(I.ObterDoERP("FA", "A", 99))
                Assert.Empty(I.Tabela.Rows)
            End Sub)
    End Sub

    ''' <summary>
    ''' Consecutive lines with the same entity form one document. The series' next number is 3, so
    ''' the two C001 lines get 3 and the C002 line gets 4. Description and unit price are filled
    ''' from the article A001.
    ''' </summary>
    <Fact>
    Public Sub Colar_NumeraOsDocumentosPelaSerie_LinhasDoArtigo()
        Ambiente.Executar(
            Sub(A)
                Dim I As IDVendas = Colado(A, Linha("C001", "A001", 3), Linha("C001", "A002", 5), Linha("C002", "A001", 1))
                Dim Linhas = I.Tabela.Rows.Cast(Of DataRow).ToList()
                Assert.All(Linhas, Sub(L) Assert.Equal(Importador.EnumEstado.Insere, CType(L("Estado_"), Importador.EnumEstado)))
                Assert.Equal({3, 3, 4}, Linhas.Select(Function(L) CInt(L("C_NumDoc"))))
                Assert.Equal("Parafuso M6", Linhas(0)("L_Descricao"))
                Assert.Equal(2.0, Linhas(0)("L_PrecUnit"))
                Assert.Equal(3.0, Linhas(0)("L_Quantidade"))
            End Sub)
    End Sub

    ''' <summary>
    ''' A Mensagem_ column copied back from the grid is ignored, so its old error text does not flag
    ''' the row, which stays Insere.
    ''' </summary>
    <Fact>
    Public Sub Colar_IgnoraAColunaDeMensagemDaGrelha()
        Ambiente.Executar(
            Sub(A)
                Dim I As IDVendas = Novo(A)
                A.Copiar(Cabecalhos & vbTab & "Mensagem_", Linha("C001", "A001", 3) & vbTab & "Erro antigo")
                Assert.True(I.Colar())
                Assert.Equal(Importador.EnumEstado.Insere, CType(I.Tabela.Rows(0)("Estado_"), Importador.EnumEstado))
            End Sub)
    End Sub

    ''' <summary>
    ''' Saving writes both documents and moves the series counter to the last number used, 4.
    ''' </summary>
    <Fact>
    Public Sub Processa_GravaOsDocumentos()
        Ambiente.Executar(
            Sub(A)
                Dim I As IDVendas = Colado(A, Linha("C001", "A001", 3), Linha("C001", "A002", 5), Linha("C002", "A001", 1))
                Assert.True(I.Processa(False, False))
                Dim Motor = A.Abrir()
                Dim Documento = Motor.Comercial.Vendas.Edita("000", "FA", "A", 3)
                Assert.Equal("C001", Documento.Entidade)
                Assert.Equal({3.0, 5.0}, Documento.Linhas.Select(Function(L) L.Quantidade))
                Assert.Equal("C002", Motor.Comercial.Vendas.Edita("000", "FA", "A", 4).Entidade)
                Assert.Equal(4, Motor.Comercial.Series.Edita("V", "FA", "A").Numerador)
            End Sub)
    End Sub

    ''' <summary>
    ''' With one transaction per document, the same two documents are written.
    ''' </summary>
    <Fact>
    Public Sub Processa_UmaTransacaoPorDocumento_GravaCadaDocumento()
        Ambiente.Executar(
            Sub(A)
                Dim I As IDVendas = Colado(A, Linha("C001", "A001", 3), Linha("C002", "A001", 1))
                I.TipoTransacao = ImportadorDocumentos.TipoTransacaoEnum.Documento
                Assert.True(I.Processa(False, False))
                Dim Motor = A.Abrir()
                Assert.Equal("C001", Motor.Comercial.Vendas.Edita("000", "FA", "A", 3).Entidade)
                Assert.Equal("C002", Motor.Comercial.Vendas.Edita("000", "FA", "A", 4).Entidade)
            End Sub)
    End Sub

    ''' <summary>
    ''' The simulation writes nothing: document 3 does not exist and the series counter stays at 2.
    ''' </summary>
    <Fact>
    Public Sub Processa_Simulacao_NaoGrava()
        Ambiente.Executar(
            Sub(A)
                Dim I As IDVendas = Colado(A, Linha("C001", "A001", 3))
                I.TipoTransacao = ImportadorDocumentos.TipoTransacaoEnum.Simulação
                Assert.True(I.Processa(False, False))
                Dim Motor = A.Abrir()
                Assert.False(Motor.Comercial.Vendas.Existe("000", "FA", "A", 3))
                Assert.Equal(2, Motor.Comercial.Series.Edita("V", "FA", "A").Numerador)
            End Sub)
    End Sub

    ''' <summary>Ignoring errors, the valid document is written; else it is undone too.</summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Processa_DocumentoInvalido_MarcaErro(IgnorarErros As Boolean)
        ' Processa returns IgnorarErros, since the C999 line fails. Either way the bad row keeps
        ' Erro and a message naming C999.
        Ambiente.Executar(
            Sub(A)
                Dim I As IDVendas = Colado(A, Linha("C001", "A001", 3), Linha("C999", "A001", 1))
                I.TipoTransacao = ImportadorDocumentos.TipoTransacaoEnum.TodosDocumentos
                Assert.Equal(IgnorarErros, I.Processa(False, IgnorarErros))
                Assert.Equal(IgnorarErros, A.Abrir().Comercial.Vendas.Existe("000", "FA", "A", 3))
                Dim Invalida As DataRow = I.Tabela.Select("C_Entidade = 'C999'").Single()
                Assert.Equal(Importador.EnumEstado.Erro, CType(Invalida("Estado_"), Importador.EnumEstado))
                Assert.Contains("C999", CStr(Invalida("Mensagem_")))
            End Sub)
    End Sub

End Class
