' Imports and exports accounting journal numbering between table rows and the ERP accounting
' module, keyed by Ano, Diario and TipoLancamento. Besides the table columns, it registers sixteen
' Integer columns, Numerador00 to Numerador15, that mirror the entity's Numerador array by index
' in both directions. Reading fills those columns from each record after the base class builds the
' row, and writing copies them back into the entity before the update. Existence checks, removal
' validation and removal use only the Diario value, while loading an existing record uses all
' three keys.
Imports Interop
Imports SMO = Microsoft.SqlServer.Management.Smo

Partial Friend Class IEDiarios
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As ErpBS900.ErpBS, ByVal SMO As SMO.Server)
        MyBase.New(ERP, SMO)

        RegistarColunaChave("Ano")
        RegistarColunaChave("Diario")
        RegistarColunaChave("TipoLancamento")
        ' Each of the sixteen columns is registered with Integer type and the value 0. The two
        ' digits in each name give the Numerador index, so Numerador07 maps to Numerador(7).
        RegistarColunaVirtual("Numerador00", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador01", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador02", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador03", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador04", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador05", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador06", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador07", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador08", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador09", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador10", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador11", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador12", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador13", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador14", GetType(Integer), 0)
        RegistarColunaVirtual("Numerador15", GetType(Integer), 0)

        RegistarNome("Diários")
        RegistarNomePai("Contabilidade")
        RegistarNomeTabelaSQL("NumeradoresDiarios")

        Entidade = New CblBE900.CblBEDiarioClass()
        GestorEntidade = ERP.Contabilidade.Diarios
        DefCamposUtil = ERP.Contabilidade.Diarios.DaDefCamposUtil

    End Sub


    ''' <summary>
    ''' Returns GestorEntidade converted implicitly to the journal interface that every override
    ''' uses.
    ''' </summary>
    Protected ReadOnly Property Gestor As ICblBS900.ICblBSDiarios
        Get
            Return GestorEntidade
        End Get
    End Property


    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try

            ' The incoming object is treated as a journal entity. An object of another type raises
            ' an exception, and its message ends up in Erros.
            Dim EntidadeActual As CblBE900.CblBEDiario = Objecto

            ' The sixteen counters are copied from the row into the entity before Actualiza runs,
            ' so the row's values replace whatever the entity held for indexes 0 to 15.
            EntidadeActual.Numerador(0) = Linha("Numerador00")
            EntidadeActual.Numerador(1) = Linha("Numerador01")
            EntidadeActual.Numerador(2) = Linha("Numerador02")
            EntidadeActual.Numerador(3) = Linha("Numerador03")
            EntidadeActual.Numerador(4) = Linha("Numerador04")
            EntidadeActual.Numerador(5) = Linha("Numerador05")
            EntidadeActual.Numerador(6) = Linha("Numerador06")
            EntidadeActual.Numerador(7) = Linha("Numerador07")
            EntidadeActual.Numerador(8) = Linha("Numerador08")
            EntidadeActual.Numerador(9) = Linha("Numerador09")
            EntidadeActual.Numerador(10) = Linha("Numerador10")
            EntidadeActual.Numerador(11) = Linha("Numerador11")
            EntidadeActual.Numerador(12) = Linha("Numerador12")
            EntidadeActual.Numerador(13) = Linha("Numerador13")
            EntidadeActual.Numerador(14) = Linha("Numerador14")
            EntidadeActual.Numerador(15) = Linha("Numerador15")

            Gestor.Actualiza(EntidadeActual, Avisos)

        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Function Lista() As List(Of Tuple(Of String, String, String))
        Return ObterListaTupple()
    End Function


    ''' <summary>
    ''' Works the same way as the other importers: it reports progress for each tuple, returns False
    ''' early when Continuar is False, and returns True early once i reaches Max.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean

        Try
            Dim Lista = Me.Lista()

            Dim i As Integer
            For Each itm In Lista
                i += 1
                Dim Continuar As Boolean
                RaiseProgresso(i, Lista.Count, Continuar)
                If Continuar = False Then Return False
                ' Obj is kept in a variable because the With block needs it again to fill the
                ' counter columns after the base class has built the row.
                Dim Obj = Me.Gestor.Edita(itm.Item1, itm.Item2, itm.Item3)
                With AdicionarLinhaAPartirDeObjecto(Obj, ParaDiff)


                    ' AdicionarLinhaAPartirDeObjecto returns the new row, so these assignments
                    ' write indexes 0 to 15 into the row just added.
                    .Item("Numerador00") = Obj.Numerador(0)
                    .Item("Numerador01") = Obj.Numerador(1)
                    .Item("Numerador02") = Obj.Numerador(2)
                    .Item("Numerador03") = Obj.Numerador(3)
                    .Item("Numerador04") = Obj.Numerador(4)
                    .Item("Numerador05") = Obj.Numerador(5)
                    .Item("Numerador06") = Obj.Numerador(6)
                    .Item("Numerador07") = Obj.Numerador(7)
                    .Item("Numerador08") = Obj.Numerador(8)
                    .Item("Numerador09") = Obj.Numerador(9)
                    .Item("Numerador10") = Obj.Numerador(10)
                    .Item("Numerador11") = Obj.Numerador(11)
                    .Item("Numerador12") = Obj.Numerador(12)
                    .Item("Numerador13") = Obj.Numerador(13)
                    .Item("Numerador14") = Obj.Numerador(14)
                    .Item("Numerador15") = Obj.Numerador(15)
                End With
                If i = Max Then Return True
            Next

            Return True

        Catch ex As Exception

            MsgBox(ex.ToString)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Only the Diario column is passed, so whether a row exists depends on that value alone,
    ''' regardless of Ano and TipoLancamento.
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean

        Try

            Return Gestor.Existe(Linha("Diario"))

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try

            Dim EntidadeActual As CblBE900.CblBEDiario = Objecto

            Gestor.ValidaActualizacao(EntidadeActual, Erros)

        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object

        Try
            ' When Existe is True, the record is opened with all three keys; otherwise a blank
            ' instance of EntidadeType is created. Any exception shows a message box and returns
            ' Nothing, which the caller then receives as the object.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha("Ano"), Linha("Diario"), Linha("TipoLancamento"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only after ValidaRemocao accepts the Diario value, and that call writes
            ' its messages to Erros.
            If Gestor.ValidaRemocao(Linha("Diario"), Erros) Then
                Gestor.Remove(Linha("Diario"))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class
