' Imports the links between CRM contacts and other entities, which are stored as lines inside each
' contact rather than as records of their own. A row is identified by four keys: the contact shown
' through a combo of Contactos codes, plus entity type, entity and contact type. Every operation
' therefore opens the owning contact through the contacts manager, searches or edits its
' LinhasEntidade collection, and saves the whole contact back. Loading walks the contact list of a
' separate IEContactos importer built on the same ERP and server.
Imports Interop.CrmBE900
Imports Interop.ErpBS900
Imports Interop.ICrmBS900
Imports Interop.StdBE900
Imports Interop.StdPlatBS900
Imports Addons.ERP.Primavera.Partilhado
Class IELinhasContactoEntidades
    Inherits ImportadorEntidade


    Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Linhas Contacto Entidades")
        RegistarNomePai({"Contactos e Oportunidades", "Contactos"})
        RegistarNomeTabelaSQL("LinhasContactoEntidades")
        ' IDContacto is shown as a combo over the Contactos table pairing its ID and Contacto
        ' columns. Existe and ObterObjecto translate row values through this combo's
        ' DicionarioCodigos.
        RegistarColunaCombo("IDContacto", New Combo("ID", "Contacto", "Contactos"))
        RegistarColunaChave("IDContacto")
        RegistarColunaChave("TipoEntidade")
        RegistarColunaChave("Entidade")
        RegistarColunaChave("TipoContacto")
        Entidade = New CrmBELinhaContactoEntidadeClass
        GestorEntidade = ERP.CRM.Contactos
        DefCamposUtil = ERP.CRM.Contactos.DaDefCamposUtilEntidades
    End Sub
    Protected ReadOnly Property Gestor As ICrmBSContactos
        Get
            Return GestorEntidade
        End Get
    End Property
    ''' <summary>
    ''' Works as an upsert on one line. It opens the contact named by the first key and drops any
    ''' existing line with the same entity type, entity and contact type. It then inserts the new
    ''' line and saves the whole contact.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Dim Contacto = Gestor.Edita(Linha(ColunasChave(0)))
            Dim LinhaEntidade As CrmBELinhaContactoEntidade = Objecto
            For i As Integer = Contacto.LinhasEntidade.NumItens To 1 Step -1
                With Contacto.LinhasEntidade.Edita(i)
                    If .TipoEntidade = LinhaEntidade.TipoEntidade AndAlso .Entidade = LinhaEntidade.Entidade AndAlso .TipoContacto = LinhaEntidade.TipoContacto Then Contacto.LinhasEntidade.Remove(i)
                End With
            Next
            Contacto.LinhasEntidade.Insere(LinhaEntidade)
            Gestor.Actualiza(Contacto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim I As Integer
        Dim E As CrmBEContacto
        Dim Continuar As Boolean
        Try
            ' Contact keys come from a new contacts importer. Max counts contacts, not lines, so
            ' all of a contact's lines are added before the limit check.
            Dim Lista = New IEContactos(Erp, SMO).Lista()
            For Each Contacto In Lista
                I += 1
                RaiseProgresso(I, Lista.Count, Continuar)
                If Not Continuar Then Return False
                E = Gestor.Edita(Contacto.Item1)
                For L As Integer = 1 To E.LinhasEntidade.NumItens
                    AdicionarLinhaAPartirDeObjecto(E.LinhasEntidade.Edita(L), ParaDiff)
                Next
                If I >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A line matches only when all four keys agree. The row's first key value is translated
    ''' through the combo's code dictionary before it is compared with the line's IDContacto, while
    ''' the other three keys compare directly.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            If Not Gestor.Existe(Linha(ColunasChave(0))) Then Return False
            Dim Contacto = Gestor.Edita(Linha(ColunasChave(0)))
            For i As Integer = 1 To Contacto.LinhasEntidade.NumItens
                If Contacto.LinhasEntidade.Edita(i).IDContacto = Colunas(ColunasChave(0)).Combo.DicionarioCodigos(Linha(ColunasChave(0))) Then
                    If Contacto.LinhasEntidade.Edita(i).TipoEntidade = Linha(ColunasChave(1)) Then
                        If Contacto.LinhasEntidade.Edita(i).Entidade = Linha(ColunasChave(2)) Then
                            If Contacto.LinhasEntidade.Edita(i).TipoContacto = Linha(ColunasChave(3)) Then
                                Return True
                            End If
                        End If
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

    End Sub

    ''' <summary>
    ''' For an existing key set, returns the matching line object of the owning contact so
    ''' AtualizaInterno can replace it. Otherwise returns a new line instance.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                If Not Gestor.Existe(Linha(ColunasChave(0))) Then Return False
                Dim Contacto = Gestor.Edita(Linha(ColunasChave(0)))
                For i As Integer = 1 To Contacto.LinhasEntidade.NumItens
                    If Contacto.LinhasEntidade.Edita(i).IDContacto = Colunas(ColunasChave(0)).Combo.DicionarioCodigos(Linha(ColunasChave(0))) Then
                        If Contacto.LinhasEntidade.Edita(i).TipoEntidade = Linha(ColunasChave(1)) Then
                            If Contacto.LinhasEntidade.Edita(i).Entidade = Linha(ColunasChave(2)) Then
                                If Contacto.LinhasEntidade.Edita(i).TipoContacto = Linha(ColunasChave(3)) Then
                                    Return Contacto.LinhasEntidade.Edita(i)
                                End If
                            End If
                        End If
                    End If
                Next
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function
    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        MsgBox("Não implementado")
        Return False
    End Function
End Class
