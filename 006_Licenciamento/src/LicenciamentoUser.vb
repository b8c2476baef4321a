Imports Microsoft.Win32

''' <summary>
''' Stores the product key as a string value under HKEY_CURRENT_USER\Software\&lt;product name&gt;,
''' so each Windows user has their own key.
''' </summary>
Public Class LicenciamentoUser
	Inherits LicenciamentoBase

	Public Sub New(ByVal Assembly As System.Reflection.Assembly, ByVal ChaveSecundaria As String)
		MyBase.New(Assembly, ChaveSecundaria)

	End Sub

	Protected Overrides Function ObterChave() As String
		Try
			If Me.CriaChave Then
				' CriaChave runs first so that the product subkey exists; a missing value reads as
				' "".
				Return CStr(My.Computer.Registry.CurrentUser.OpenSubKey("Software").OpenSubKey(Me.NomeProduto, True).GetValue(CHAVEPRODUTO, ""))
			Else
				Return ""
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
			Return ""
		End Try
	End Function

	Public Overrides Function GuardarChave(Codigo As String) As Boolean
		Try
			If Me.CriaChave Then
				My.Computer.Registry.CurrentUser.OpenSubKey("Software").OpenSubKey(Me.NomeProduto, True).SetValue(CHAVEPRODUTO, Codigo, RegistryValueKind.String)
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
			Return False
		End Try
	End Function

	''' <summary>
	''' Creates the product subkey and an empty key value when they are absent. It still returns
	''' True if Software cannot be opened for writing, and the later OpenSubKey chain then fails
	''' inside the caller's catch.
	''' </summary>
	Protected Overrides Function CriaChave() As Boolean
		Try
			Dim RK_Software As Microsoft.Win32.RegistryKey
			RK_Software = My.Computer.Registry.CurrentUser.OpenSubKey("Software", True)
			If Not IsNothing(RK_Software) Then
				' Criar/Obter chave produto
				Dim rk_produto As Microsoft.Win32.RegistryKey
				rk_produto = RK_Software.OpenSubKey(Me.NomeProduto, True)
				If IsNothing(rk_produto) Then
					RK_Software.CreateSubKey(Me.NomeProduto)
					rk_produto = RK_Software.OpenSubKey(Me.NomeProduto, True)
				End If
				' CStr of a missing value gives Nothing, so an existing key is never overwritten.
				If IsNothing(CStr(rk_produto.GetValue(CHAVEPRODUTO))) Then
					rk_produto.SetValue(CHAVEPRODUTO, "", Microsoft.Win32.RegistryValueKind.String)
					Dim rv_chaveproduto As String = CStr(rk_produto.GetValue(CHAVEPRODUTO, ""))
				End If
			End If
			Return True
		Catch ex As Exception
			MsgBox(ex.Message)
			Return False
		End Try
	End Function

End Class
