' Maps SAF-T transaction types to ERP document types through rule rows kept in the
' RegrasTipoDocumento table. AdicionarRegra validates and stores new rules, then calls
' AplicarRegras, which rebuilds the lookup dictionary and the set of assigned types from the
' tables. The query methods answer only from that rebuilt state, so they reflect the tables as of
' the last AplicarRegras call. Every method logs exceptions under the TiposDocumentos category and
' returns a fallback value instead of throwing.
Imports SAFTPT

Class TiposDocumento
	Inherits BaseClass

	''' <summary>
	''' Keyed by transaction type code and filled only in AplicarRegras.
	''' </summary>
	Protected DicionarioTransactionType2TipoDocumento As Generic.Dictionary(Of String, TipoDocumento) = New Generic.Dictionary(Of String, TipoDocumento)
	''' <summary>
	''' Transaction types that currently have a valid rule; Atribuido and the proposal methods read
	''' it.
	''' </summary>
	Protected DicionarioAtribuidos As Generic.HashSet(Of String) = New Generic.HashSet(Of String)

	Public Sub New(ImportadorCBL As Importador)
		MyBase.New(ImportadorCBL)
	End Sub

	Private Sub MarcaAtribuido(ByVal TransactionTypeRow As DataSetSAFTPT.TransactionTypeRow)
		Try
			If Not DicionarioAtribuidos.Contains(TransactionTypeRow.TransactionType) Then DicionarioAtribuidos.Add(TransactionTypeRow.TransactionType)
		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
		End Try
	End Sub

	Private Sub DesMarcaAtribuido(ByVal TransactionTypeRow As DataSetSAFTPT.TransactionTypeRow)
		Try
			If DicionarioAtribuidos.Contains(TransactionTypeRow.TransactionType) Then DicionarioAtribuidos.Remove(TransactionTypeRow.TransactionType)
		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
		End Try

	End Sub

	Public Function Atribuido(ByVal TransactionTypeRow As DataSetSAFTPT.TransactionTypeRow) As Boolean
		Try
			Return DicionarioAtribuidos.Contains(TransactionTypeRow.TransactionType)
		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
			Return False
		End Try
	End Function

	Public Function ObterTipoDocumento(ByVal TransactionType As String) As TipoDocumento
		Try
			' An unmapped type gets a TipoDocumento with empty code and description, not Nothing;
			' Nothing comes back only after a logged exception.
			If DicionarioTransactionType2TipoDocumento.ContainsKey(TransactionType) Then Return DicionarioTransactionType2TipoDocumento.Item(TransactionType) _
			Else Return New TipoDocumento("", "")
		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' De may list several transaction types separated by ";", so "FT;NC" with Para "X" creates two
	''' rules pointing to X.
	''' </summary>
	Public Function AdicionarRegra(ByVal De As String, ByVal Para As String) As Boolean
		Try
			Try

				Dim TransactionTypeRows As String() = Split(De, ";")
				' Validation is all-or-nothing: if any listed type already has a rule or is
				' missing from the SAF-T table, or Para is not a known document type, it returns
				' False before any row is added.
				For Each TransactionType As String In TransactionTypeRows
					If DataSetERP.RegrasTipoDocumento.Where(Function(x) x.TransactionType = TransactionType).Count > 0 Then Return False
					If IsNothing(DataSetSAFTPT.TransactionType.FindByTransactionType(TransactionType)) Then Return False
					If IsNothing(DataSetERP.TipoDocumento.FindByTipoDocumento(Para)) Then Return False
				Next

				For Each TransactionType As String In TransactionTypeRows
					DataSetERP.RegrasTipoDocumento.Rows.Add(TransactionType, Para)
				Next

				' Rebuilds the lookups so the new rule takes effect at once.
				AplicarRegras()
			Catch ex As Exception
				Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
				Return False
			End Try
		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
			Return False
		End Try
		Return True
	End Function

	Public Sub AplicarRegras()
		Try
			' Both structures are cleared so that rules removed from the table no longer count.
			DicionarioTransactionType2TipoDocumento.Clear()
			DicionarioAtribuidos.Clear()

			' The inner join keeps only SAF-T types that have a rule whose target document type
			' exists, so a rule pointing to a missing document type leaves that type unassigned.
			Dim Joined = From LinhaSAFPT As DataSetSAFTPT.TransactionTypeRow In DataSetSAFTPT.TransactionType.Rows() _
					  Join LinhaRegras As DataSetERP.RegrasTipoDocumentoRow In DataSetERP.RegrasTipoDocumento.Rows() _
					  On LinhaSAFPT.TransactionType Equals LinhaRegras.TransactionType _
					  Where Not IsNothing(DataSetERP.TipoDocumento.FindByTipoDocumento(LinhaRegras.TipoDocumento))

			For Each row In Joined
				If Not IsNothing(row.LinhaRegras) Then
					MarcaAtribuido(row.LinhaSAFPT)
					DicionarioTransactionType2TipoDocumento.Add(row.LinhaSAFPT.TransactionType, New TipoDocumento(row.LinhaRegras.TipoDocumento, DataSetERP.TipoDocumento.FindByTipoDocumento(row.LinhaRegras.TipoDocumento).Descricao))
				End If
			Next

		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
		End Try
	End Sub

	Public Function ProporTipoDocumento(ByVal TipoDocumentoRow As DataRow) As String
		Try
			If IsNothing(TipoDocumentoRow) Then Return ""

			' The row is cast to the ERP document type row, so it must come from that table.
			Return CType(TipoDocumentoRow, DataSetERP.TipoDocumentoRow).TipoDocumento
		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Proposes the unassigned types among the given rows in the ";" format that AdicionarRegra
	''' accepts, e.g. rows FT (assigned), NC and ND give "NC;ND".
	''' </summary>
	Public Function ProporTransactionType(ByVal TransactionTypeRows As DataRow()) As String
		Try
			Dim Lista As New Generic.List(Of String)

			For Each TransactionTypeRow As DataSetSAFTPT.TransactionTypeRow In TransactionTypeRows
				If Not Atribuido(TransactionTypeRow) Then Lista.Add(TransactionTypeRow.TransactionType)
			Next

			Return Join(Lista.ToArray, ";")

		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
			Return Nothing
		End Try
	End Function

	Public Function ExistemTransactionTypesNaoAtribuidos() As Boolean
		Try
			' True while any SAF-T transaction type lacks an applied rule.
			Return (From TransactionTypeRow As DataSetSAFTPT.TransactionTypeRow In DataSetSAFTPT.TransactionType.Rows() _
					Where Not Atribuido(TransactionTypeRow)).Count > 0
		Catch ex As Exception
			Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.TiposDocumentos, ex, 1)
			Return False
		End Try
	End Function

	''' <summary>
	''' Holds a document type code and its description from the ERP table.
	''' </summary>
	Public Class TipoDocumento

		Public Property Codigo As String
		Public Property Descricao As String

		Public Sub New(ByVal Codigo As String, ByVal Descricao As String)
			Me.Codigo = Codigo
			Me.Descricao = Descricao
		End Sub

	End Class

End Class
