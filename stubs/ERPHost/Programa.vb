' Stand-in for the ERP host program: opens a company of the ERP stand-in, then starts an add-on as
' the ERP does: creates it by ProgId (CreateObject), calls its entry method by name with the ERP
' object, and shows the form the entry returns.
' ERPHost.exe <add-on.dll> <ProgId> <entry method> <company> [user] [password]
' The ERP finds a registered add-on's assembly through its COM registration. Mono's CreateObject
' instead looks for the ProgId (ProgId attribute or full class name) in the assemblies of the
' application's base folder, so the host runs in an application domain based at the add-on's folder.
Imports System.Reflection

Module Programa

    <STAThread>
    Sub Main(Argumentos As String())
        If Argumentos.Length < 4 Then
            Console.Error.WriteLine("ERPHost.exe <add-on.dll> <ProgId> <método de entrada> <empresa> [utilizador] [password]")
            Environment.Exit(2)
        End If
        Dim PastaAddon As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(Argumentos(0)))
        If Not String.Equals(IO.Path.GetFullPath(AppDomain.CurrentDomain.BaseDirectory).TrimEnd("/"c, "\"c), PastaAddon) Then
            Dim Configuracao As New AppDomainSetup With {.ApplicationBase = PastaAddon}
            Dim Dominio As AppDomain = AppDomain.CreateDomain("ERP", Nothing, Configuracao)
            Environment.Exit(Dominio.ExecuteAssembly(Assembly.GetExecutingAssembly().Location, Argumentos))
        End If
        Application.EnableVisualStyles()
        Try
            Dim Erp As New Interop.ErpBS900.ErpBS
            Erp.AbreEmpresaTrabalho(1, Argumentos(3), If(Argumentos.Length > 4, Argumentos(4), Environment.UserName), If(Argumentos.Length > 5, Argumentos(5), ""))

            Dim Addon As Object = CreateObject(Argumentos(1))
            Dim Resultado As Object = CallByName(Addon, Argumentos(2), CallType.Method, Erp)

            If TypeOf Resultado Is Form Then
                Application.Run(DirectCast(Resultado, Form))
            Else
                Console.WriteLine(Argumentos(2) & " devolveu " & If(Resultado Is Nothing, "Nothing", Resultado.ToString()))
            End If
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
            Environment.Exit(1)
        End Try
    End Sub

End Module
