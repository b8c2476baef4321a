Imports System.IO
Imports System.Data
Imports System.Security.AccessControl
Imports System.Security.Principal
''' <summary>
''' Keeps the product key in an XML file under the machine-wide common application data folder, so
''' every user of the computer reads and writes the same key.
''' </summary>
Public Class Licenciamento
	Inherits LicenciamentoBase

	Private _NomeTabelaConfig As String = "Config"

	Public Sub New(ByVal Assembly As System.Reflection.Assembly, ByVal ChaveSecundaria As String)
		MyBase.New(Assembly, ChaveSecundaria)
	End Sub

	Protected Overrides Function ObterChave() As String
		Try
			' CriaChave runs first so that the folder, file, table, column and at least one row
			' exist before Rows(0) is read; if it fails, an empty key is returned.
			If Me.CriaChave Then
				Dim dsCofre As New DataSet
				Dim dtCofre As New DataTable

				dsCofre.ReadXml(Me.FicheiroConfig)
				Return dsCofre.Tables(NomeTabelaConfig).Rows(0).Item(CHAVEPRODUTO)
			Else
				Return ""
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
			Return ""
		End Try
	End Function

	''' <summary>
	''' Overwrites only the first row of the table and returns True once the file is written; any
	''' exception shows a message box and returns False.
	''' </summary>
	Public Overrides Function GuardarChave(ByVal Codigo As String) As Boolean
		Try
			If Me.CriaChave Then
				Dim dsCofre As New DataSet
				Dim dtCofre As New DataTable

				dsCofre.ReadXml(Me.FicheiroConfig)
				dtCofre = dsCofre.Tables(NomeTabelaConfig)
				dtCofre.Rows(0).Item(CHAVEPRODUTO) = Codigo
				' Only the table is written back to the file, replacing its previous contents.
				dtCofre.WriteXml(Me.FicheiroConfig)
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			MsgBox(ex.Message)

			Return False
		End Try
	End Function

	Protected ReadOnly Property NomeTabelaConfig() As String
		Get
			Return _NomeTabelaConfig
		End Get
	End Property

	Protected ReadOnly Property FicheiroConfig() As String
		Get
			' The path is built from common application data, a fixed folder, the product name
			' taken from the assembly, and config.xml.
			Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "EVMEVELPT", Me.NomeProduto, "config.xml")
		End Get
	End Property

	''' <summary>
	''' Brings the folder and XML file into a usable shape step by step, so a partly built or older
	''' file is completed rather than replaced. Returns True when every step succeeds, and False
	''' after a message box.
	''' </summary>
	Protected Overrides Function CriaChave() As Boolean
		Try
			' Criar directoria config e ficheiro xml
			If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(Me.FicheiroConfig)) Then

				Dim DirCofre As String = My.Computer.FileSystem.GetParentPath(Me.FicheiroConfig)

				My.Computer.FileSystem.CreateDirectory(DirCofre)

				' WorldSID
				Dim Ds As DirectorySecurity = Directory.GetAccessControl(DirCofre)
				Dim sid As New SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, Nothing)
				' Grants the Everyone (World SID) group read, write, attribute and delete rights,
				' inherited by subfolders and files, so a user without administrator rights can
				' later rewrite config.xml.
				Ds.AddAccessRule(New FileSystemAccessRule(sid, FileSystemRights.ReadData Or FileSystemRights.WriteData Or FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile _
																  Or FileSystemRights.ReadAttributes Or FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
																  InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))

				Directory.SetAccessControl(DirCofre, Ds)
			End If

			Dim dsCofre As New DataSet
			Dim dtCofre As New DataTable

			' Criar xml se não existir
			If Not My.Computer.FileSystem.FileExists(Me.FicheiroConfig) Then
				dsCofre = New DataSet
				dtCofre = New DataTable
				dtCofre.TableName = NomeTabelaConfig

				dtCofre.Columns.Add(New DataColumn(CHAVEPRODUTO, GetType(System.String), ""))

				dtCofre.Rows.Add(New Object() {""})

				dsCofre.Tables.Add(dtCofre)
				dsCofre.WriteXml(Me.FicheiroConfig)
			End If

			'Preencher cofre virtual
			dsCofre.ReadXml(Me.FicheiroConfig)


			If Not dsCofre.Tables.Contains(NomeTabelaConfig) Then
				dtCofre = New DataTable
				dtCofre.TableName = "config"

				dtCofre.Columns.Add(New DataColumn(CHAVEPRODUTO, GetType(System.String), ""))

				dtCofre.Rows.Add(New Object() {""})

				dsCofre.Tables.Add(dtCofre)
				dsCofre.WriteXml(Me.FicheiroConfig)
			End If


			dtCofre = dsCofre.Tables(NomeTabelaConfig)

			' Se não existir coluna na tabela, cria
			If Not dtCofre.Columns.Contains(CHAVEPRODUTO) Then
				dtCofre.Columns.Add(New DataColumn(CHAVEPRODUTO, GetType(System.String), ""))
				dtCofre.WriteXml(Me.FicheiroConfig)
				dtCofre.Rows.Add(New Object() {""})
				dsCofre.WriteXml(Me.FicheiroConfig)
			End If

			' Se não existir linha inserir?
			If dtCofre.Rows.Count = 0 Then
				dtCofre.Rows.Add(New Object() {""})
				dsCofre.WriteXml(Me.FicheiroConfig)
			End If

			Return True
		Catch ex As Exception
			MsgBox(ex.Message)
			Return False
		End Try
	End Function

End Class
