''' <summary>
''' Holds the licence record that LicenciamentoBase fills by deserialising the server's JSON reply.
''' The three Boolean flags decide the state that Estado reports, and licenca_erro collects the text
''' of failed calls.
''' </summary>
Friend Class LicencaJson

	Public Property nome As String = ""
	Public Property morada As String = ""
	Public Property nif As String = ""
	Public Property chave_secundaria As String = ""
	Public Property produto As String = ""
	Public Property data_compra As String = ""
	Public Property data_validade As String = ""
	Public Property email As String = ""
	Public Property data As String = ""
	Public Property chave As String = ""
	Public Property instalacoes As String = 0
	Public Property instalacoes_max As String = 0
	Public Property postos As String = 0

	Public Property licenca_existe As Boolean = False
	Public Property licenca_valida As Boolean = False
	Public Property licenca_posto_ativo As Boolean = False

	Public Property licenca_erro As String

End Class
