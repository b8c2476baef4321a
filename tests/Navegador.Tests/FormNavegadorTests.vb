Imports System.IO
Imports SAFTPT
Imports SAFTPT.Navegador
Imports Xunit

Public Class FormNavegadorTests

    Private Shared ReadOnly Exemplo As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(FormNavegadorTests).Assembly.CodeBase).LocalPath), "SAFT-PT_Exemplo.xml")

    <Fact>
    Public Sub MostraOsDiariosCarregadosEAsTransacoesDeUmDiario()
        Using Janela As New FormNavegador
            Janela.Show()
            Application.DoEvents()
            ' What the Abrir button does, with the file named instead of chosen in a dialog.
            Assert.True(New Repositorio(Janela.DataSetSAFTPT).Carregar(Exemplo))
            Application.DoEvents()

            With Janela.GridViewJournals
                Assert.Equal({"VND", "CMP"}, From h In Enumerable.Range(0, .RowCount) Select .GetRowCellValue(h, "JournalID"))
                .FocusedRowHandle = 1
            End With
            Application.DoEvents()
            With Janela.GridViewJournalTransaction
                Assert.Equal({"2024-01-20 CMP 1", "2024-02-05 CMP 2", "2024-02-28 CMP 3"}, From h In Enumerable.Range(0, .RowCount) Select .GetRowCellValue(h, "TransactionID"))
            End With
            Assert.Equal(3, Janela.GridViewJournalTransactionLines.RowCount)

            ' Load walked every grid, in every tab, down to the last one.
            Assert.False(Janela.GridViewGeneralLedgerLinesTransactions.OptionsView.ShowGroupExpandCollapseButtons)
        End Using
    End Sub

End Class
