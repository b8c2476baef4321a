Partial Public Class Parametros

    ''' <summary>
    ''' Guarda o Parametro na tabela de parametros: actualiza o valor se o parametro já existe,
    ''' senão insere-o.
    ''' </summary>
    ''' <param name="Chave">Identificador do parametro</param>
    ''' <param name="Valor">Valor do parametro</param>
    ''' <remarks></remarks>
    Public Sub GuardarParametro(Chave As String, Valor As String)
        ' DEFINIR CAMPOS CHAVE
        Dim CamposChave As New Interop.StdBE900.StdBECamposChave
        CamposChave.AddCampoChave("CDU_Chave", Chave)

        If pERP.TabelasUtilizador.Existe("TDU_Addons_Evmevel_Parametros", CamposChave) Then
            pERP.TabelasUtilizador.ActualizaValorAtributo("TDU_Addons_Evmevel_Parametros", CamposChave, "CDU_Valor", Valor)
        Else
            Dim Registo As New Interop.StdBE900.StdBERegistoUtil
            Registo.Campos.Add("CDU_Chave", Chave)
            Registo.Campos.Add("CDU_Valor", Valor)
            pERP.TabelasUtilizador.Actualiza("TDU_Addons_Evmevel_Parametros", Registo)
        End If
    End Sub

End Class
