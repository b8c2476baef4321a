' Maps professional categories between the ERP human-resources module and DataRows, keyed on the
' Categoria column. The constructor registers the key, display names, SQL table, an empty entity
' prototype and the ERP manager that Gestor exposes. ObterDoERPInterno reads the listed keys and
' adds one row per record. Writing goes row to object through ObterObjecto, then ValidoInterno and
' AtualizaInterno, and removal deletes only after ValidaRemocao passes. Exceptions become the
' Erros text in update and validation, and a message box plus False or Nothing elsewhere.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.ErpBS900
Imports Interop.IRhpBS900
Imports Interop.RhpBE900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IECategoriasProfissionais
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)
        Me.RegistarColunaChave("Categoria")
        Me.RegistarNome("Categorias")
        Me.RegistarNomePai({"Recursos Humanos", "Dados de Funcionários"})
        Me.RegistarNomeTabelaSQL("Categorias")
        Me.Entidade = New RhpBECategoriaProfissionalClass()
        Me.GestorEntidade = ERP.RecursosHumanos.CategoriasProfissionais
        Me.DefCamposUtil = ERP.RecursosHumanos.CategoriasProfissionais.DaDefCamposUtil()
    End Sub

    Protected ReadOnly Property Gestor As IRhpBSCategoriasProfissionais
        Get
            Return Me.GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Only the object is passed, so Avisos is never filled here, unlike the Cargos
            ' importer.
            Me.Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Itens = Me.Lista()
            Dim i As Integer = 0
            For Each Item In Itens
                i += 1
                Dim Continuar As Boolean
                ' Continuar is False until RaiseProgresso sets it, and a False value ends the read
                ' at once.
                RaiseProgresso(i, Itens.Count, Continuar)
                If Not Continuar Then Return False
                AdicionarLinhaAPartirDeObjecto(Me.Gestor.Edita(Item.Item1), ParaDiff)
                ' With Max = 3 and ten listed keys, rows are added for the first three, then the
                ' method returns True.
                If i >= Max Then
                    Return True
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Me.Gestor.Existe(Linha(ColunasChave.First()))
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' Existe returns False both when the key is absent and when the lookup throws, so in
            ' either case a new empty entity is built.
            If Existe(Linha) Then
                Return Me.Gestor.Edita(Linha(ColunasChave.First))
            End If
            Return Activator.CreateInstance(Me.EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' ValidaRemocao writes its reasons into Erros, and Remove runs only when it returns
            ' True.
            If (Me.Gestor.ValidaRemocao(Linha(ColunasChave.First()), Erros)) Then
                Me.Gestor.Remove(Linha(ColunasChave.First()))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function
End Class
