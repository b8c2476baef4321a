' Loads storage locations from the ERP into rows and writes rows back as creations, updates or
' removals, keyed by location code. ObterDoERPInterno reads each listed location through Edita.
' ObterObjecto chooses between editing an existing record and making a blank one. AtualizaInterno,
' ValidoInterno and RemoverInterno then pass that record or key to the ArmazemLocalizacao service.
Imports Interop
Imports Microsoft.SqlServer.Management

Partial Friend Class IEArmazensLocalizacao
    Inherits ImportadorEntidade

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarColunaChave("Localizacao")
        Me.RegistarNome("Localizações")
        Me.RegistarNomePai({"Inventário", "Armazém"})
        ' ID is a GUID key that stays hidden from view, kept apart from the Localizacao lookup
        ' key.
        Me.RegistarColunaChaveGUID("ID")
        Me.RegistarColunaOculta("ID")
        Me.RegistarNomeTabelaSQL("ArmazemLocalizacoes")
        Me.Entidade = New GcpBE900.GcpBEArmazemLocalizacaoClass()
        Me.GestorEntidade = ERP.Comercial.ArmazemLocalizacao
        Me.DefCamposUtil = ERP.Comercial.ArmazemLocalizacao.DaDefCamposUtil()
    End Sub

    Protected ReadOnly Property Gestor() As IGcpBS900.IGcpBSArmazemLocalizacao
        Get
            Return CType(Me.GestorEntidade, IGcpBS900.IGcpBSArmazemLocalizacao)
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(CType(Objecto, GcpBE900.GcpBEArmazemLocalizacao), Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            Dim Continuar As Boolean
            Dim Lista = Me.Lista()
            For Each c In Lista
                i += 1
                ' Continuar is set through the progress report and checked once per location, before
                ' that location is read.
                Me.RaiseProgresso(i, Lista.Count, Continuar)
                If Not Continuar Then Return False
                ' Item1 of each list entry is the location code passed to Edita, and the loaded
                ' record becomes one row.
                Me.AdicionarLinhaAPartirDeObjecto(Gestor.Edita(c.Item1), ParaDiff)
                ' Stops once Max rows have been added; for example, Max = 3 exits after the third
                ' location.
                If i = Max Then Exit For
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' ColunasChave.First is Localizacao, the first key registered, so the check is by
            ' location code. An error shows a message and counts as not existing.
            Return Gestor.Existe(Linha(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(CType(Objecto, GcpBE900.GcpBEArmazemLocalizacao), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Me.Existe(Linha) Then
                Return Me.Gestor.Edita(Linha(Me.ColunasChave.First))
            Else
                ' A location that is not found gets a new empty instance of the entity type,
                ' filled from the row and created on save.
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only if ValidaRemocao passes. Otherwise its reasons stay in Erros and
            ' the method returns False.
            If Gestor.ValidaRemocao(Linha(Me.ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(Me.ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class
