Public Class BalancaTeste

    Private pERP As Interop.ErpBS900.ErpBS
    Private pPlataforma As Interop.StdPlatBS900.StdBSInterfPub
    Private pParametros As Parametros


    Public Sub New(ERP As Interop.ErpBS900.ErpBS, Plataforma As Interop.StdPlatBS900.StdBSInterfPub)
        pERP = ERP
        pPlataforma = Plataforma

        ' Only called for its effect; the returned flag is ignored, so this scale works without a
        ' scale configured.
        Call Util.TemBalancaConfigurada(ERP, Plataforma)
    End Sub

    Public Function ObterPeso() As Double
        ' Cancel returns an empty string, which gives -1, as a scale with no reading does.
        Dim resposta As String = InputBox("Indique o peso de teste?", "Balança de Testes", 1000)
        If resposta = "" Then Return -1
        Return resposta
    End Function


End Class
