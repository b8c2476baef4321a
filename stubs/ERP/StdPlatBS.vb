' Stand-in for the ERP's platform (Interop.StdPlatBS900): the platform object, its database and
' utility services, and the application configuration handed to it.
Namespace StdPlatBS900

    Public Class StdBSInterfPub
        Public ReadOnly Property BaseDados As New StdBSBaseDados
        Public ReadOnly Property UtilAPIs As New StdBSUtilAPIs
    End Class

    Public Class StdPlatBS
        Inherits StdBSInterfPub

        Public ReadOnly Property Empresa As String
        Public ReadOnly Property ConfApl As StdBSConfApl

        ''' <summary>Opens the platform on a company of the stand-in's store (it must exist).</summary>
        Public Sub AbrePlataformaEmpresa(Empresa As String, Transaccao As StdBE900.StdBETransaccao, ConfApl As StdBSConfApl, TipoPlataforma As Integer, Password As String)
            If Not IO.File.Exists(Nucleo.Empresa.FicheiroDe(Empresa)) Then
                Throw New IO.FileNotFoundException("A empresa " & Empresa & " não existe em " & Nucleo.Empresa.Pasta)
            End If
            _Empresa = Empresa
            _ConfApl = ConfApl
        End Sub
    End Class

    Public Class StdBSBaseDados
        ''' <summary>The connection string of a company database ("PRI" &amp; company) on an instance.</summary>
        Public Function DaConnectionStringNET(BaseDados As String, Instancia As String) As String
            Return "Data Source=" & Instancia & ";Initial Catalog=" & BaseDados & ";Integrated Security=True"
        End Function
    End Class

    Public Class StdBSUtilAPIs
        Public Function DaNomeComputador() As String
            Return Environment.MachineName
        End Function
    End Class

    Public Class StdBSConfApl
        Public Property Instancia As String
        Public Property AbvtApl As String
        Public Property Utilizador As String
        Public Property PwdUtilizador As String
        Public Property LicVersaoMinima As String
    End Class

End Namespace
