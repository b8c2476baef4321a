' Connects the CRM contact-type service to the generic importer, with "TipoContacto" as the only
' key. The constructor registers names, table and key, then stores an empty contact-type object,
' the CRM service and its user fields. The overrides load, check, validate, save and remove
' contact types through the typed Gestor property. Exceptions are turned into Erros text, or into
' a message box with False or Nothing.
Imports Interop.CrmBE900

Friend Class IETiposContacto
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        'Identificar a Interface Gestora da Entidade 

        RegistarNome("Tipos Contacto")
        RegistarNomePai({"Contactos e Oportunidades", "Contactos"})
        Me.RegistarNomeTabelaSQL("TipoContactos")
        Me.RegistarColunaChave("TipoContacto")

        Me.Entidade = New CrmBETipoContactoClass()

        ' The service comes from the CRM module of the ERP object rather than the commercial one.
        GestorEntidade = ERP.CRM.TiposContacto

        DefCamposUtil = DirectCast(ERP.CRM.TiposContacto, Interop.ICrmBS900.ICrmBSTiposContacto).DaDefCamposUtil

    End Sub

    Protected ReadOnly Property Gestor As Interop.ICrmBS900.ICrmBSTiposContacto
        Get
            Return DirectCast(GestorEntidade, Interop.ICrmBS900.ICrmBSTiposContacto)
        End Get
    End Property


    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

        Try

            ' Warnings from the save are written into Avisos, and exceptions become Erros.
            Gestor.Actualiza(Objecto, Avisos)

        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean

        Try

            Dim iTamanho As Integer
            Dim L = Lista()

            ' Each item is copied to a local variable before use. Item1 of that copy is the
            ' contact-type key passed to Edita.
            For Each TipoContacto_loopVariable In L
                Dim TipoContacto = TipoContacto_loopVariable
                iTamanho = iTamanho + 1
                Dim Continuar As Boolean
                RaiseProgresso(iTamanho, L.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If

                Dim Obj = Gestor.Edita(TipoContacto.Item1)
                AdicionarLinhaAPartirDeObjecto(Obj, ParaDiff)

                ' This uses >=, so Max = 4 ends loading after the fourth record, and any Max of 0
                ' or less still loads one.
                If iTamanho >= Max Then Exit For
            Next

            Return True
        Catch e As Exception
            MsgBox(e.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The literal column name is the same as the only registered key, so it matches
    ''' ColunasChave.First used for removal. An exception here returns False.
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        'True: Atualizar; False: Inserir

        Try
            Return Gestor.Existe(Linha("TipoContacto"))
        Catch e As Exception
            MsgBox(e.ToString())
            Return False
        End Try

    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try

            Gestor.ValidaActualizacao(Objecto, Erros)

        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The ERP record is returned when it exists. Otherwise a new EntidadeType instance is created,
    ''' and Nothing is returned on error.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        'Ir buscar um objecto ao ERP ou EntidadeVazie, 
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha("TipoContacto"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch e As Exception
            MsgBox(e.ToString())
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        'Código para remover uma entidade do ERP. A coluna chave está na Linha ([NOMECHAVE])

        Try

            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then

                ' Visual Basic ignores case in member names, so remove calls the service's Remove
                ' method. It runs only after ValidaRemocao succeeds.
                Gestor.remove(Linha(ColunasChave.First))
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

End Class
