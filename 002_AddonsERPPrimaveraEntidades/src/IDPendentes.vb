' Reads and writes pending documents through the ERP's Pendentes service, turning each document
' into rows that carry header and line fields together. The constructor sets the key columns, the
' SQL table names and the template objects the base class works with. Reading opens one document
' with Edita and adds one row per line. Saving builds a header through ObterObjectoCabecalho and
' attaches lines through ObterObjectoLinha before ValidaActualizacao and Actualiza run, with
' service exceptions returned as error text.
Imports Interop
Imports Microsoft.SqlServer.Management

''' <summary>
''' Classe para para manipular Documentos Pendentes
''' </summary>
Friend Class IDPendentes
    Inherits IDLogistica

    ' ***********************************************************************
    ' CONSTRUTORES
    ' ***********************************************************************

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarNome("Pendentes")
        ' The number column name is replaced before the key columns are registered, so the keys
        ' below use C_NumDocInt rather than the inherited name.
        Me.NomeColunaNumDoc = "C_NumDocInt"
        Me.RegistarColunaChave(NomeColunaFilial)
        Me.RegistarColunaChave(NomeColunaTipoDoc)
        Me.RegistarColunaChave(NomeColunaSerie)
        Me.RegistarColunaChave(NomeColunaTipoEntidade)
        Me.RegistarColunaChave(NomeColunaEntidade)
        Me.RegistarColunaChave(NomeColunaNumDoc)
        ' The same six columns, in the same order, are also registered together as the key of a
        ' whole document.
        Me.RegistarColunaChaveDocumento(New String() {NomeColunaFilial, NomeColunaTipoDoc, NomeColunaSerie, NomeColunaTipoEntidade, NomeColunaEntidade, NomeColunaNumDoc})
        Me.RegistarNomeTabelaSQLCabecalho("Pendentes")
        Me.RegistarNomeTabelaSQLLinhas("LinhasPendentes")
        Me.CabecalhoDocumento = New GcpBE900.GcpBEPendenteClass()
        Me.LinhaDocumento = New GcpBE900.GCPBELinhaPendenteClass
        Me.DefCamposUtilCabecalho = ERP.Comercial.Pendentes.DaDefCamposUtil()
        Me.DefCamposUtilLinhas = ERP.Comercial.Pendentes.DaDefCamposUtilLinhas()
    End Sub

    Protected ReadOnly Property Gestor() As IGcpBS900.IGcpBSPendentes
        Get
            Return Erp.Comercial.Pendentes
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(DocumentoCache As DocumentoCache, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Warnings come back through Avisos, and an exception becomes the error message
            ' instead of propagating.
            Gestor.Actualiza(DocumentoCache.Documento, Avisos, "", "")
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Sub ValidoInterno(DocumentoCache As DocumentoCache, ByRef Erros As String, Avisos As String)
        Try
            Gestor.ValidaActualizacao(DocumentoCache.Documento, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Overrides Function TiposDocumento() As List(Of Tuple(Of String))
        Return Me.ObterListaTupple({"Documento"}, "DocumentosCCT", "")
    End Function

    Public Overrides Function TiposDocumentoSeries() As List(Of Tuple(Of String, String))
        Return Me.ObterListaTupple({"Tipodoc", "Serie"}, "SeriesCCT", "")
    End Function

    ' ***********************************************************************
    ' OPERAÇÕES SOBRE O ERP
    ' ***********************************************************************

    Protected Overrides Function ObterDoERPInterno(TipoDocumento As String, Serie As String, NumDoc As Integer) As Boolean
        Try

            Dim Documento As GcpBE900.GcpBEPendente
            Dim Linha As GcpBE900.GCPBELinhaPendente

            ' Opens the document with fixed values for the other parameters; the same "M" value is
            ' used when a header is built for saving.
            Documento = Me.Gestor.Edita("000", "M", TipoDocumento, Serie, NumDoc, 1, 0)

            If Not IsNothing(Documento) Then
                ' Lines are numbered from 1. Each line becomes one row built from both the header
                ' and the line, and the two prefixes keep their fields apart. A document that is
                ' not found adds no rows and still returns True.
                For i As Integer = 1 To Documento.Linhas.NumItens
                    Linha = Documento.Linhas.Edita(i)
                    Me.AdicionarLinhaAPartirDeObjecto(New Object() {Documento, Linha}, False, New String() {PrefixoCabecalho, PrefixoLinha})
                Next
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ' ***********************************************************************
    ' MANIPULAÇÃO DO OBJECTO DE LINHA
    ' ***********************************************************************

    Protected Overrides Function ObterObjectoCabecalho(Linha As DataRow) As Object
        Return NovoCabecalho(Linha, "M")
    End Function

    Protected Overrides Function ObterObjectoLinha(Linha As DataRow, Cabecalho As Object) As Object
        Try

            Dim Res As GcpBE900.GCPBELinhaPendente
            Res = New GcpBE900.GCPBELinhaPendenteClass
            ' Inserting the new line into the header's Linhas ties it to that header; a header of
            ' any other type makes CType throw, and the catch below handles it.
            CType(Cabecalho, GcpBE900.GcpBEPendente).Linhas.Insere(Res)

            Return Res

        Catch ex As Exception
            ' The failure is written on the source row, and Nothing tells the caller that no line
            ' was made.
            Linha.Item("Estado_") = EnumEstado.Erro
            Linha.Item("Mensagem_") = ex.Message
            Return Nothing
        End Try

    End Function

End Class
