' PLACEHOLDER, to be replaced by issue 9: the two windows that AddonERPPrimaveraImportadorEntidades
' creates (FormImportadorEntidades, FormImportadorDocumentos) are missing from the first commit.
' Only the members that class sets on them are here, so that the part compiles; they show nothing.
Imports Microsoft.SqlServer.Management.Smo

Friend Class FormImportadorEntidades
    Inherits Form
    Public Property ERP As Object
    Public Property SMO As Server
End Class

Friend Class FormImportadorDocumentos
    Inherits Form
    Public Property ERP As Object
    Public Property SMO As Server
End Class
