Imports System.Security.Cryptography
Imports System.Security.AccessControl
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.Net.Http
Imports System.IO
Imports System.Reflection
Imports System.Web.Script.Serialization
Imports System.Text

''' <summary>
''' Common licence logic. Subclasses decide where the product key is stored through ObterChave,
''' GuardarChave and CriaChave. This class sends form posts to the licence server, keeps the last
''' licence reply, and records a readable status message.
''' </summary>
Public MustInherit Class LicenciamentoBase

	Protected Const CHAVEPRODUTO As String = "CHAVEPRODUTO"
	Private _NomeProduto As String
	Private _MensagemEstado As String
	''' <summary>
	''' Starts as an empty record and is replaced by each successful ObterLicenca call; failures
	''' only append to licenca_erro.
	''' </summary>
	Private pLicenca As New LicencaJson
	Protected _ChaveSecundaria As String
	Protected _Versao As String

	Protected Const URLLicencas As String = "http://licencas.evmevel.pt/licencas/"

	Protected MustOverride Function ObterChave() As String
	Public MustOverride Function GuardarChave(ByVal Codigo As String) As Boolean
	Protected MustOverride Function CriaChave() As Boolean

	Public ReadOnly Property NomeProduto() As String
		Get
			Return _NomeProduto
		End Get
	End Property

	''' <summary>
	''' Not cached: every read and write goes to the subclass storage, and the Boolean result of the
	''' write is discarded.
	''' </summary>
	Public Property Chave() As String
		Set(value As String)
			GuardarChave(value)
		End Set
		Get
			Return ObterChave()
		End Get
	End Property

	Public Property MensagemEstado As String
		Get
			Return _MensagemEstado
		End Get
		Set(value As String)
			_MensagemEstado = value
		End Set
	End Property

	Public ReadOnly Property ChaveSecundaria() As String
		Get
			Return _ChaveSecundaria
		End Get
	End Property

	Public ReadOnly Property Versao() As String
		Get
			Return _Versao
		End Get
	End Property

	''' <summary>
	''' The product name comes from the assembly name and is used for the storage location and for
	''' the hashes. The version comes from the first AssemblyFileVersionAttribute, so the assembly
	''' must carry one or the (0) index throws.
	''' </summary>
	Public Sub New(ByVal Assembly As System.Reflection.Assembly, ByVal ChaveSecundaria As String)
		_ChaveSecundaria = ChaveSecundaria
		_NomeProduto = Assembly.GetName().Name
		_Versao = Assembly.GetCustomAttributes(GetType(AssemblyFileVersionAttribute), False)(0).version
	End Sub

	Friend ReadOnly Property Licenca() As LicencaJson
		Get
			Try
				If IsNothing(pLicenca) Then
					Return New LicencaJson
				Else
					Return pLicenca
				End If
			Catch ex As Exception
				Return Nothing
			End Try
		End Get
	End Property

	Public Function Ativar() As Boolean
		Try
			' Posts the machine hashes to a URL ending in the key and "/install". Only HTTP 200
			' gives True; a missing response is mapped to InternalServerError and so gives False.
			Dim resposta As HttpResponseMessage = Me.PostResponse(URLLicencas & Me.Chave & "/install", Me.ObterHashes)
			If Me.ObterHttpStatusCode(resposta) = System.Net.HttpStatusCode.OK Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			pLicenca.licenca_erro = ex.Message
			Return False
		End Try
	End Function

	''' <summary>
	''' Sends the machine hashes, the key, the secondary key when one is set, and the product name,
	''' then deserialises the reply into pLicenca. With no key, pLicenca is left unchanged.
	''' </summary>
	Protected Sub ObterLicenca()
		Dim strResposta As String = ""
		Try
			If Me.Chave.Length = 0 Then
				' Não existe chave logo não pode-se validar se existe licença
				Exit Sub
			End If

			Dim dadosPost As New Dictionary(Of String, String)
			' The extra fields are added to the dictionary that ObterHashes returns, beside its
			' hash[n] entries.
			dadosPost = Me.ObterHashes
			dadosPost.Add("chave", Me.Chave)
			If Me.ChaveSecundaria.Length > 0 Then
				dadosPost.Add("chavesecundaria", Me.ChaveSecundaria)
			End If
			dadosPost.Add("produto", Me.NomeProduto)
			strResposta = ObterResposta(Me.PostResponse(URLLicencas & "licenca", dadosPost))

			Dim serialiser As New JavaScriptSerializer

			pLicenca = serialiser.Deserialize(Of LicencaJson)(strResposta)
		Catch ex As Exception
			' The previous pLicenca is kept, with the exception text and the raw reply appended
			' for diagnosis.
			pLicenca.licenca_erro = ex.Message & vbNewLine & strResposta
		End Try
	End Sub

	''' <summary>
	''' Checks run in a fixed order: local network, stored key, licence query, and then, only when a
	''' flag is false, a server status check followed by the first false flag. Example: existe =
	''' True and valida = False gives Expirada, with the date taken from data_validade.
	''' </summary>
	Public Function Estado() As Util.EstadoLicencaEnum
		Try
			If Not Me.VerificaRede Then
				Me.MensagemEstado = "Não é possível validar a sua licença, verifique a ligação à internet."
				Return Util.EstadoLicencaEnum.SemLigacaoInternet
			End If

			If Me.ObterChave.Length = 0 Then
				Me.MensagemEstado = "A chave Do produto não foi indicada."
				Return Util.EstadoLicencaEnum.SemChave
			End If

			'Validar a licença
			Me.ObterLicenca()

			If pLicenca.licenca_existe And pLicenca.licenca_valida And pLicenca.licenca_posto_ativo Then
				Me.MensagemEstado = "OK"
				Return Util.EstadoLicencaEnum.Ok
			Else
				'Caso o estado seja inválido ou inactivo, verificar se o servidor de licenças está acessível
				If Me.ObterHttpStatusCode(Me.GetResponse("http://licencas.evmevel.pt/licencas/estado")) <> HttpStatusCode.OK Then
					Me.MensagemEstado = "Não é possível obter informação do servidor de licenças."
					Return Util.EstadoLicencaEnum.FalhaServidorLicencas
				End If

				If Not pLicenca.licenca_existe Then
					Me.MensagemEstado = "Não foi possível verificar a chave indicada."
					Return Util.EstadoLicencaEnum.ChaveInvalida
				End If

				If Not pLicenca.licenca_valida Then
					' CDate parses with the current culture; if the text cannot be parsed, the
					' catch returns ErroNaoDefinido.
					Me.MensagemEstado = "A chave do produto expirou em: " & CDate(pLicenca.data_validade).Date
					Return Util.EstadoLicencaEnum.Expirada
				End If

				If Not pLicenca.licenca_posto_ativo Then
					Me.MensagemEstado = "Este posto não está ativo"
					Return Util.EstadoLicencaEnum.PostoNaoAtivo
				End If

				Me.MensagemEstado = "Posto ativo."
				Return Util.EstadoLicencaEnum.Ok
			End If
		Catch ex As Exception
			Me.MensagemEstado = ex.Message
			Return Util.EstadoLicencaEnum.ErroNaoDefinido
		End Try
	End Function

	''' <summary>
	''' For each network interface in enumeration order, hashes the MAC address text joined with the
	''' product name using MD5 and Base64, under keys hash[0], hash[1], and so on.
	''' </summary>
	Protected Function ObterHashes() As Dictionary(Of String, String)
		Try
			Dim dadosPost As New Dictionary(Of String, String)
			Dim networkInterfaces() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()

			Dim mac_addresses = networkInterfaces.Select(Function(nic) nic.GetPhysicalAddress().ToString())
			' Defaults to 0, so the keys are numbered from zero.
			Dim i As Integer
			For Each Mac As String In mac_addresses
				Dim md5 As MD5 = MD5.Create()
				Dim inputBytes() As Byte = Encoding.UTF8.GetBytes(Mac & Me.NomeProduto)
				Dim hash() As Byte = md5.ComputeHash(inputBytes)

				' Add the hash value
				dadosPost.Add("hash[" & i & "]", Convert.ToBase64String(hash))
				i += 1
			Next
			Return dadosPost
		Catch ex As Exception
			MsgBox(ex.Message)
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Both overloads map Nothing to InternalServerError, so callers treat a missing response as a
	''' failure.
	''' </summary>
	Protected Function ObterHttpStatusCode(ByVal Resposta As HttpWebResponse) As HttpStatusCode
		Try
			If IsNothing(Resposta) Then
				Return HttpStatusCode.InternalServerError
			End If
			Return Resposta.StatusCode
		Catch ex As Exception
			MsgBox(ex.Message)
			Return HttpStatusCode.InternalServerError
		End Try
	End Function

	Protected Function ObterHttpStatusCode(ByVal Resposta As HttpResponseMessage) As HttpStatusCode
		Try
			If IsNothing(Resposta) Then
				Return HttpStatusCode.InternalServerError
			End If
			Return Resposta.StatusCode
		Catch ex As Exception
			MsgBox(ex.Message)
			Return HttpStatusCode.InternalServerError
		End Try
	End Function

	Protected Function ObterResposta(ByVal Resposta As HttpWebResponse) As String
		Try
			If IsNothing(Resposta) Then
				Return ""
			End If
			Dim strStreamReader As New StreamReader(Resposta.GetResponseStream)
			Dim strResposta As String = strStreamReader.ReadToEnd()
			Return strResposta
		Catch ex As Exception
			MsgBox(ex.Message)
			Return ""
		End Try
	End Function

	Protected Function ObterResposta(ByVal Resposta As HttpResponseMessage) As String
		Try
			If IsNothing(Resposta) Then
				Return ""
			End If
			' Blocks on .Result until the whole body has been read.
			Return Resposta.Content.ReadAsStringAsync().Result
		Catch ex As Exception
			MsgBox(ex.Message)
			Return ""
		End Try
	End Function

	''' <summary>
	''' Sends the dictionary as form-urlencoded data and blocks until the reply arrives. On failure,
	''' the message is stored in MensagemEstado and Nothing is returned.
	''' </summary>
	Protected Function PostResponse(ByVal URL As String, ByVal Dados As Dictionary(Of String, String)) As HttpResponseMessage
		Try
			Dim client As New HttpClient
			Dim postData = New FormUrlEncodedContent(Dados)
			Return client.PostAsync(New Uri(URL), CType(postData, HttpContent)).Result
		Catch ex As Exception
			Me.MensagemEstado = ex.Message
			Return Nothing
		End Try
	End Function

	Protected Function GetResponse(ByVal url As String) As HttpResponseMessage
		Try
			Dim client As New HttpClient
			Return client.GetAsync(New Uri(url)).Result
		Catch ex As Exception
			Me.MensagemEstado = ex.Message
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Only tells whether some network connection is up, not whether the licence server can be
	''' reached.
	''' </summary>
	Protected Function VerificaRede() As Boolean
		Try
			If Not My.Computer.Network.IsAvailable Then
				Return False
			End If
			Return True
		Catch ex As Exception
			MsgBox(ex.Message)
			Return False
		End Try
	End Function

	''' <summary>
	''' Opens the licence form modally, centred on the screen, and passes it this instance.
	''' </summary>
	Public Sub MostarLicenciamento()
		Dim f As New FormLicenca
		f.Licenciamento = Me
		f.StartPosition = FormStartPosition.CenterScreen
		f.ShowDialog()
	End Sub

	''' <summary>
	''' Returns the result the demo form closed with; the logo is replaced only when an image is
	''' given.
	''' </summary>
	Public Function MostarVersaoDemo(ByVal Nome As String, ByVal Texto As String, Optional ByVal Imagem As Image = Nothing) As DialogResult
		Dim f As New FormDemo
		If Not IsNothing(Imagem) Then f.PictureBoxLogo.Image = Imagem
		f.Text = Nome
		f.LabelTexto.Text = Texto
		f.StartPosition = FormStartPosition.CenterScreen
		f.ShowDialog()
		Return f.DialogResult
	End Function

End Class
