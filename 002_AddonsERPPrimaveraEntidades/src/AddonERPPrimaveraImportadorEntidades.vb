' Exposes to COM the entry points that open the entity and document importer forms over an ERP
' engine passed in by the caller. Each entry point first checks the add-on licence for the
' engine's user and stops if it is not valid. It then opens a platform session for the current
' company, unless the caller supplies one. That session provides a database connection string,
' which becomes an SMO Server handle. The engine and that handle are handed to a new maximized
' form. Any exception is shown in a message box and the method returns Nothing.
Imports System.Configuration.Install
Imports System.Data.SqlClient
Imports Addons.ERP.Primavera.Entidades.Util
Imports Interop
Imports Licenciamento
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

<ComClass(AddonERPPrimaveraImportadorEntidades.ClassId, AddonERPPrimaveraImportadorEntidades.InterfaceId, AddonERPPrimaveraImportadorEntidades.EventsId)>
Public Class AddonERPPrimaveraImportadorEntidades

#Region "COM GUIDs"
    ''' <summary>
    ''' These GUIDs, through the ComClass attribute, fix the class, interface and events identities
    ''' that COM clients register against, so changing them detaches existing callers.
    ''' </summary>
    Public Const ClassId As String = "195b98cb-a182-4f49-844f-fa47318d1d27"
    Public Const InterfaceId As String = "136ec929-8f40-4c31-bebd-c0dd1632f8f1"
    Public Const EventsId As String = "1df63370-a856-45a6-9360-f7757aa0ce00"
#End Region

#Region "Construtor"

    ''' <summary>
    ''' COM creation requires this public parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region "Funções Privadas"

    ''' <summary>
    ''' Returns a StdPlatBS instance even when Motor is Nothing, but then unopened; Nothing comes
    ''' back only when an exception occurs.
    ''' </summary>
    Protected Function ObterPlataforma(Motor As ErpBS900.ErpBS) As Object
        Try
            Dim Plataforma As New StdPlatBS900.StdPlatBS

            If Not IsNothing(Motor) Then
                Dim ConfigApl As New StdPlatBS900.StdBSConfApl
                Dim Transaccao As New StdBE900.StdBETransaccao

                ' The platform is opened with the engine's own instance, user, password, company
                ' and platform type, so it targets the same company the caller is working in.
                ConfigApl.Instancia = Motor.Contexto.Instancia
                ConfigApl.AbvtApl = "ERP"
                ConfigApl.Utilizador = Motor.Contexto.UtilizadorActual
                ConfigApl.PwdUtilizador = Motor.Contexto.PasswordUtilizadorActual
                ConfigApl.LicVersaoMinima = "9.00"

                Plataforma.AbrePlataformaEmpresa(Motor.Contexto.CodEmp, Transaccao, ConfigApl, Motor.Contexto.TipoPlataforma, "")
            End If

            Return Plataforma
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function

    Protected Function ObterSMO(Motor As ErpBS900.ErpBS, Plataforma As Object) As Server
        Try
            Dim CONNSTR As String
            Dim CONN As SqlConnection
            Dim SRVCONN As ServerConnection
            Dim SVR As Server

            ' Plataforma is late-bound here; the database name is "PRI" plus the company code,
            ' e.g. company DEMO gives PRIDEMO. If Plataforma is Nothing, the call throws and this
            ' method returns Nothing.
            CONNSTR = Plataforma.BaseDados.DaConnectionStringNET("PRI" & Motor.Contexto.CodEmp, Motor.Contexto.Instancia)
            CONN = New SqlConnection(CONNSTR)
            SRVCONN = New ServerConnection(CONN)
            SVR = New Server(SRVCONN)
            ' Turning off default init fields stops SMO from prefetching every property, and the
            ' next line then preloads only DataType for Column objects when they are initialized.
            SVR.SetDefaultInitFields(False)
            SVR.SetDefaultInitFields(GetType(Column), "DataType")

            Return SVR
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Funções Públicas"

    Public Function InicializaAddonEntidades(BSO As Object, Optional Plataforma As Object = Nothing, Optional MostraForm As Boolean = False) As Object
        Try
            ' The handler is removed before it is added, so repeated calls keep a single
            ' subscription, and InicializaAddonDocumentos does not add it.
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve

            'Verificar se está licenciado
            Dim Lic As New Licenciamento.Licenciamento(Me.GetType.Assembly, BSO.Licenca.Utilizador)
            ' When the licence is not Ok, the licensing dialog is shown and the state is read
            ' again. The form is created only if the state is Ok after the dialog.
            If Lic.Estado <> EstadoLicencaEnum.Ok Then
                Lic.MostarLicenciamento()

                If Lic.Estado <> EstadoLicencaEnum.Ok Then
                    Return Nothing
                End If
            End If

            ' Passing an already opened platform avoids opening a second session for the same
            ' company.
            If IsNothing(Plataforma) Then
                Plataforma = ObterPlataforma(BSO)
            End If

            Dim frmEntidades As FormImportadorEntidades

            frmEntidades = New FormImportadorEntidades
            frmEntidades.ERP = BSO
            ' SMO can be Nothing if the connection setup failed; the form is still created and
            ' returned.
            frmEntidades.SMO = ObterSMO(BSO, Plataforma)

            frmEntidades.WindowState = FormWindowState.Maximized

            ' With MostraForm False, the form comes back hidden and the caller must show it or
            ' host it.
            If MostraForm Then
                frmEntidades.Show()
            End If

            Return frmEntidades
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Follows the same sequence as InicializaAddonEntidades but builds the documents form, and it
    ''' does not register the AssemblyResolve handler.
    ''' </summary>
    Public Function InicializaAddonDocumentos(BSO As Object, Optional Plataforma As Object = Nothing, Optional MostraForm As Boolean = False) As Object
        Try
            'Verificar se está licenciado
            Dim Lic As New Licenciamento.Licenciamento(Me.GetType.Assembly, BSO.Licenca.Utilizador)
            If Lic.Estado <> EstadoLicencaEnum.Ok Then
                Lic.MostarLicenciamento()

                If Lic.Estado <> EstadoLicencaEnum.Ok Then
                    Return Nothing
                End If
            End If

            If IsNothing(Plataforma) Then
                Plataforma = ObterPlataforma(BSO)
            End If

            Dim frmDocumentos As FormImportadorDocumentos

            frmDocumentos = New FormImportadorDocumentos
            frmDocumentos.ERP = BSO
            frmDocumentos.SMO = ObterSMO(BSO, Plataforma)

            frmDocumentos.WindowState = FormWindowState.Maximized

            If MostraForm Then
                frmDocumentos.Show()
            End If

            Return frmDocumentos
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function

#End Region

End Class
