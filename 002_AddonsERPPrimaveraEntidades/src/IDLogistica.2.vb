Partial Friend MustInherit Class IDLogistica
    ''' <summary>
    ''' A new header for the row's document: the document key columns, all but the number, copied
    ''' from the row, and the number that follows the last one of its series in the ERP (series of
    ''' module Modulo). On failure the row is marked as an error and Nothing is returned.
    ''' </summary>
    Protected Function NovoCabecalho(Linha As DataRow, Modulo As String) As Object
        Try
            Dim Cabecalho As Object = Activator.CreateInstance(CabecalhoDocumentoType)
            For Each Coluna As String In ColunasChaveDocumento
                If String.Compare(Coluna, NomeColunaNumDoc, True) <> 0 Then
                    CallByName(Cabecalho, Colunas(Coluna).NomePropriedade, CallType.Let, Linha(Coluna))
                End If
            Next
            Cabecalho.NumDoc = Erp.Comercial.Series.Edita(Modulo, Cabecalho.Tipodoc, Cabecalho.Serie).Numerador + 1
            Return Cabecalho
        Catch ex As Exception
            Linha("Estado_") = EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try
    End Function
End Class
