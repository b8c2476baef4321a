' Stand-in for the ERP's commercial documents (Interop.GcpBE900 documents and lines, and the
' Interop.IGcpBS900 managers Vendas, Compras, Internos, Stocks and Pendentes) over the stand-in's
' company tables (Nucleo.vb): a header table and a lines table each, numbered by their series.
Namespace GcpBE900

    Public Enum vdTipoLinhaEspecial
        vdLinhaEspecialComentario
    End Enum

    Public Enum compTipoLinhaEspecial
        compLinhaEspecialComentario
    End Enum

    ''' <summary>A sales document (table CabecDoc) with its lines (table LinhasDoc).</summary>
    Public Class GcpBEDocumentoVenda
        Inherits Nucleo.ObjectoBE
        Public Property Filial As String
        Public Property Tipodoc As String
        Public Property Serie As String
        Public Property NumDoc As Integer
        Public Property TipoEntidade As String
        Public Property Entidade As String
        Public Property Data As Date = Today
        Public ReadOnly Property Linhas As New Nucleo.Coleccao(Of GcpBELinhaDocumentoVenda)
    End Class

    Public Class GcpBELinhaDocumentoVenda
        Inherits Nucleo.ObjectoBE
        Public Property Artigo As String
        Public Property Descricao As String
        Public Property Quantidade As Double
        Public Property Unidade As String
        Public Property PrecUnit As Double
        Public Property Armazem As String
        Public Property Localizacao As String
    End Class

    ''' <summary>A purchase document (table CabecCompras) with its lines (table LinhasCompras).</summary>
    Public Class GcpBEDocumentoCompra
        Inherits Nucleo.ObjectoBE
        Public Property Filial As String
        Public Property Tipodoc As String
        Public Property Serie As String
        Public Property NumDoc As Integer
        Public Property TipoEntidade As String
        Public Property Entidade As String
        Public Property Data As Date = Today
        Public ReadOnly Property Linhas As New Nucleo.Coleccao(Of GcpBELinhaDocumentoCompra)
    End Class

    Public Class GcpBEDocumentoCompraClass
        Inherits GcpBEDocumentoCompra
    End Class

    Public Class GcpBELinhaDocumentoCompra
        Inherits GcpBELinhaDocumentoVenda
    End Class

    Public Class GcpBELinhaDocumentoCompraClass
        Inherits GcpBELinhaDocumentoCompra
    End Class

    ''' <summary>An internal document (table CabecInternos) with its lines (table LinhasInternos).</summary>
    Public Class GcpBEDocumentoInterno
        Inherits Nucleo.ObjectoBE
        Public Property Filial As String
        Public Property Tipodoc As String
        Public Property Serie As String
        Public Property NumDoc As Integer
        Public Property TipoEntidade As String
        Public Property Entidade As String
        Public Property Data As Date = Today
        Public ReadOnly Property Linhas As New Nucleo.Coleccao(Of GcpBELinhaDocumentoInterno)
    End Class

    Public Class GcpBEDocumentoInternoClass
        Inherits GcpBEDocumentoInterno
    End Class

    Public Class GcpBELinhaDocumentoInterno
        Inherits GcpBELinhaDocumentoVenda
    End Class

    Public Class GcpBELinhaDocumentoInternoClass
        Inherits GcpBELinhaDocumentoInterno
    End Class

    ''' <summary>A stock document (table CabecSTK) with its lines (table LinhasSTK).</summary>
    Public Class GcpBEDocumentoStock
        Inherits Nucleo.ObjectoBE
        Public Property Filial As String
        Public Property Tipodoc As String
        Public Property Serie As String
        Public Property NumDoc As Integer
        Public Property Data As Date = Today
        Public ReadOnly Property Linhas As New Nucleo.Coleccao(Of GcpBELinhaDocumentoStock)
    End Class

    Public Class GcpBELinhaDocumentoStock
        Inherits GcpBELinhaDocumentoVenda
    End Class

    ''' <summary>A current-account pending document (table Pendentes) with its lines (table
    ''' LinhasPendentes); NumDocInt is its internal number.</summary>
    Public Class GcpBEPendente
        Inherits Nucleo.ObjectoBE
        Public Property Filial As String
        Public Property Tipodoc As String
        Public Property Serie As String
        Public Property NumDoc As Integer
        Public Property NumDocInt As Integer
        Public Property TipoEntidade As String
        Public Property Entidade As String
        Public Property Data As Date = Today
        Public Property ValorTotal As Double
        Public ReadOnly Property Linhas As New Nucleo.Coleccao(Of GCPBELinhaPendente)
    End Class

    Public Class GcpBEPendenteClass
        Inherits GcpBEPendente
    End Class

    Public Class GCPBELinhaPendente
        Inherits Nucleo.ObjectoBE
        Public Property Descricao As String
        Public Property Valor As Double
    End Class

    Public Class GCPBELinhaPendenteClass
        Inherits GCPBELinhaPendente
    End Class

End Namespace

Namespace IGcpBS900

    ''' <summary>
    ''' A commercial document manager: the header in its table, the lines (property Linhas) in
    ''' theirs. A new line of an article takes the article's description, base unit and first sale
    ''' price. A document is valid with its keys, its series (module Modulo) and, for a customer (C)
    ''' or supplier (F), its entity; once saved, the series' numerator follows its number.
    ''' </summary>
    Public Class GestorDocumentoComercial(Of TCabecalho As {Class, New}, TLinha As {Class, New})
        Inherits Nucleo.GestorDocumento(Of TCabecalho, TLinha)

        Protected ReadOnly Modulo As String

        Public Sub New(Erp As ErpBS900.ErpBS, Modulo As String, NomeTabela As String, NomeTabelaLinhas As String, ParamArray ColunasChave() As String)
            MyBase.New(Erp, NomeTabela, NomeTabelaLinhas, "Linhas", ColunasChave)
            Me.Modulo = Modulo
        End Sub

        ''' <summary>Adds a line of one unit of Artigo; the other values the callers pass (blanks and
        ''' defaults) are not used.</summary>
        Public Sub AdicionaLinha(Documento As TCabecalho, Artigo As String, ParamArray Outros() As Object)
            Dim Ficha As GcpBE900.GcpBEArtigo = Erp.Comercial.Artigos.Edita(Artigo)
            Dim Linha As New TLinha
            Definir(Linha, "Artigo", Ficha.Artigo)
            Definir(Linha, "Descricao", Ficha.Descricao)
            Definir(Linha, "Unidade", Ficha.UnidadeBase)
            Definir(Linha, "Quantidade", 1)
            Dim Precos As List(Of DataRow) = Procura(Empresa.Tabela("ArtigoMoeda"), {"Artigo"}, {Artigo})
            If Precos.Count > 0 Then Definir(Linha, "PrecUnit", Precos(0)("PVP1"))
            LinhasDe(Documento).Insere(Linha)
        End Sub

        ''' <summary>Adds a comment line holding Texto.</summary>
        Protected Sub AdicionaComentario(Documento As TCabecalho, Texto As String)
            Dim Linha As New TLinha
            Definir(Linha, "Descricao", Texto)
            LinhasDe(Documento).Insere(Linha)
        End Sub

        Private Shared Sub Definir(Objecto As Object, Nome As String, Valor As Object)
            Dim P As Reflection.PropertyInfo = Objecto.GetType().GetProperty(Nome)
            If P IsNot Nothing AndAlso Not IsDBNull(Valor) Then P.SetValue(Objecto, Nucleo.Empresa.Converter(Valor, P.PropertyType))
        End Sub

        Public Overrides Function ValidaActualizacao(Documento As TCabecalho, ByRef Erros As String, Optional ByRef Avisos As String = "") As Boolean
            Dim Valido As Boolean = MyBase.ValidaActualizacao(Documento, Erros, Avisos)
            Dim Tipodoc As Object = Valor(Documento, "Tipodoc"), Serie As Object = Valor(Documento, "Serie")
            If Not Erp.Comercial.Series.Existe(Modulo, Tipodoc, Serie) Then
                Erros &= "A série " & Convert.ToString(Serie) & " do documento " & Convert.ToString(Tipodoc) & " não existe." & vbCrLf
                Valido = False
            End If
            If GetType(TCabecalho).GetProperty("TipoEntidade") IsNot Nothing Then
                Dim Entidade As Object = Valor(Documento, "Entidade")
                Dim Gestor As Nucleo.GestorTabela = Nothing
                Select Case UCase(Convert.ToString(Valor(Documento, "TipoEntidade")))
                    Case "C" : Gestor = Erp.Comercial.Clientes
                    Case "F" : Gestor = Erp.Comercial.Fornecedores
                End Select
                If Gestor IsNot Nothing AndAlso Not Gestor.Existe(Entidade) Then
                    Erros &= "A entidade " & Convert.ToString(Entidade) & " não existe." & vbCrLf
                    Valido = False
                End If
            End If
            Return Valido
        End Function

        ''' <summary>The two texts after Avisos, which the callers leave empty, are not used.</summary>
        Public Overloads Sub Actualiza(Documento As TCabecalho, ByRef Avisos As String, Texto1 As String, Texto2 As String)
            Actualiza(Documento, Avisos)
        End Sub

        Public Overrides Sub Actualiza(Documento As TCabecalho, Optional ByRef Avisos As String = "")
            MyBase.Actualiza(Documento, Avisos)
            Dim Serie As GcpBE900.GcpBESerie = Erp.Comercial.Series.Edita(Modulo, Valor(Documento, "Tipodoc"), Valor(Documento, "Serie"))
            Dim Numero As Integer = CInt(Valor(Documento, "NumDoc"))
            If Numero > Serie.Numerador Then
                Serie.Numerador = Numero
                Erp.Comercial.Series.Actualiza(Modulo, Serie)
            End If
        End Sub
    End Class

    Partial Public Class IGcpBS
        Public ReadOnly Property Vendas As New IGcpBSVendas(Erp)
        Public ReadOnly Property Compras As New IGcpBSCompras(Erp)
        Public ReadOnly Property Internos As New IGcpBSInternos(Erp)
        Public ReadOnly Property Stocks As New IGcpBSStocks(Erp)
        Public ReadOnly Property Pendentes As New IGcpBSPendentes(Erp)
    End Class

    Public Class IGcpBSVendas
        Inherits GestorDocumentoComercial(Of GcpBE900.GcpBEDocumentoVenda, GcpBE900.GcpBELinhaDocumentoVenda)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "V", "CabecDoc", "LinhasDoc", "Filial", "Tipodoc", "Serie", "NumDoc")
        End Sub

        ''' <summary>Valid as a document of the type TabVenda, which must be its own.</summary>
        Public Overloads Function ValidaActualizacao(Documento As GcpBE900.GcpBEDocumentoVenda, TabVenda As GcpBE900.GcpBETabVenda, Serie As Object, ByRef Erros As String, ByRef Avisos As String) As Boolean
            If TabVenda Is Nothing OrElse Not Nucleo.Empresa.Igual(TabVenda.Documento, Documento.Tipodoc) Then
                Erros &= "O tipo de documento " & Documento.Tipodoc & " não é de vendas." & vbCrLf
                Return False
            End If
            Return ValidaActualizacao(Documento, Erros, Avisos)
        End Function

        Public Sub AdicionaLinhaEspecial(Documento As GcpBE900.GcpBEDocumentoVenda, Tipo As GcpBE900.vdTipoLinhaEspecial, Quantidade As Double, Texto As String)
            AdicionaComentario(Documento, Texto)
        End Sub
    End Class

    Public Class IGcpBSCompras
        Inherits GestorDocumentoComercial(Of GcpBE900.GcpBEDocumentoCompra, GcpBE900.GcpBELinhaDocumentoCompra)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "C", "CabecCompras", "LinhasCompras", "Filial", "Tipodoc", "Serie", "NumDoc")
        End Sub

        ''' <summary>Valid as a document of the type TabCompra, which must be its own.</summary>
        Public Overloads Function ValidaActualizacao(Documento As GcpBE900.GcpBEDocumentoCompra, TabCompra As GcpBE900.GcpBETabCompra, ByRef Erros As String) As Boolean
            If TabCompra Is Nothing OrElse Not Nucleo.Empresa.Igual(TabCompra.Documento, Documento.Tipodoc) Then
                Erros &= "O tipo de documento " & Documento.Tipodoc & " não é de compras." & vbCrLf
                Return False
            End If
            Return ValidaActualizacao(Documento, Erros)
        End Function

        Public Sub AdicionaLinhaEspecial(Documento As GcpBE900.GcpBEDocumentoCompra, Tipo As GcpBE900.compTipoLinhaEspecial, Quantidade As Double, Texto As String)
            AdicionaComentario(Documento, Texto)
        End Sub
    End Class

    Public Class IGcpBSInternos
        Inherits GestorDocumentoComercial(Of GcpBE900.GcpBEDocumentoInterno, GcpBE900.GcpBELinhaDocumentoInterno)

        ''' <summary>Edita takes the type, number, series and branch, in that order.</summary>
        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "N", "CabecInternos", "LinhasInternos", "Tipodoc", "NumDoc", "Serie", "Filial")
        End Sub

        Public Function DaDefCamposUtilLinha() As StdBE900.StdBEDefCamposUtil
            Return DaDefCamposUtilLinhas()
        End Function
    End Class

    Public Class IGcpBSStocks
        Inherits GestorDocumentoComercial(Of GcpBE900.GcpBEDocumentoStock, GcpBE900.GcpBELinhaDocumentoStock)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "S", "CabecSTK", "LinhasSTK", "Filial", "Tipodoc", "Serie", "NumDoc")
        End Sub

        ''' <summary>Modulo, which the callers give as "S", is this manager's own.</summary>
        Public Overloads Function Edita(Filial As Object, Modulo As Object, Tipodoc As Object, Serie As Object, NumDoc As Object) As GcpBE900.GcpBEDocumentoStock
            Return Edita(New Object() {Filial, Tipodoc, Serie, NumDoc})
        End Function
    End Class

    Public Class IGcpBSPendentes
        Inherits GestorDocumentoComercial(Of GcpBE900.GcpBEPendente, GcpBE900.GCPBELinhaPendente)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "M", "Pendentes", "LinhasPendentes", "Filial", "Tipodoc", "Serie", "NumDocInt")
        End Sub

        ''' <summary>Modulo ("M") is this manager's own; the two numbers after the document's (the
        ''' callers give 1 and 0) are not used.</summary>
        Public Overloads Function Edita(Filial As Object, Modulo As Object, Tipodoc As Object, Serie As Object, NumDocInt As Object, Numero1 As Object, Numero2 As Object) As GcpBE900.GcpBEPendente
            Return Edita(New Object() {Filial, Tipodoc, Serie, NumDocInt})
        End Function

        ''' <summary>A pending document without an internal number gets the next one.</summary>
        Protected Overrides Sub Numera(Documento As GcpBE900.GcpBEPendente)
            If Documento.NumDocInt > 0 Then Exit Sub
            Dim Existentes As DataTable = Tabela()
            Documento.NumDocInt = If(Existentes Is Nothing, 0, Existentes.Select().Select(Function(L) CInt(L("NumDocInt"))).DefaultIfEmpty(0).Max()) + 1
        End Sub
    End Class

End Namespace
