Partial Public Class Parametros
    Private pERP As Interop.ErpBS900.ErpBS

    Public Sub New(ERP As Interop.ErpBS900.ErpBS)
        pERP = ERP
    End Sub
    ''' <summary>
    ''' Obtem o Parametro na tabela CRM. Caso não exista, insere o parametro por defeito
    ''' </summary>
    ''' <param name="Chave">Identificador do parametro</param>
    ''' <param name="PorDefeito">Valor por defeito, caso ainda não estaja definido o paremetro</param>
    ''' <returns>Valor do parametro</returns>
    ''' <remarks></remarks>
    Public Function ObterParametro(Chave As String, Optional PorDefeito As String = "") As String

        ' Any failure shows the message and returns an empty string, not the default.
        Try
            ' DEFINIR CAMPOS CHAVE
            Dim CamposChave As Interop.StdBE900.StdBECamposChave
            CamposChave = New Interop.StdBE900.StdBECamposChave
            CamposChave.AddCampoChave("CDU_Chave", Chave)

            'Verifica se existe registo do parametro na tabela
            If pERP.TabelasUtilizador.Existe("TDU_Addons_Evmevel_Parametros", CamposChave) Then

                ' Retorna valor
                ObterParametro = pERP.TabelasUtilizador.DaValorAtributo("TDU_Addons_Evmevel_Parametros", CamposChave, "CDU_Valor")

                Exit Function
            Else
                'Caso não exista, crio o parementro inicial:
                GuardarParametro(Chave, PorDefeito)
                'Caso não exista, retorno o valor por defeito
                ObterParametro = PorDefeito
            End If
        Catch ex As Exception
            'Algo falhou, informo o utilizador.
            MsgBox(ex.Message)
            ObterParametro = ""
        End Try

    End Function


End Class
