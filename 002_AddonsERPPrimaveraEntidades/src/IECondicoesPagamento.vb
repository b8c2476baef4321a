' Imports payment conditions (table CondPag, key column CondPag) through the CondsPagamento
' manager, following the same ImportadorEntidade pattern as the other table importers. The
' constructor registers the metadata and binds entity, manager and user-field definitions.
' ObterDoERPInterno reads the records listed by Lista() back through Edita, and the validate,
' update and remove overrides report through the ByRef Erros and Avisos strings.
Imports System.Collections.Generic
Imports System.Linq
Imports Interop.IGcpBS900
Imports Interop.GcpBE900
Imports Addons.ERP.Primavera.Partilhado

Friend Class IECondicoesPagamento
    Inherits ImportadorEntidade

    Protected ReadOnly Property Gestor() As IGcpBSCondsPagamento
        Get
            Return DirectCast(GestorEntidade, IGcpBSCondsPagamento)
        End Get
    End Property

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarNome("Condições de Pagamento")
        Me.RegistarColunaChave("CondPag")
        Me.RegistarNomePai(New String() {"Gerais", "Terceiros", "Outras Tabelas"})
        Me.RegistarNomeTabelaSQL("CondPag")
        Me.Entidade = New GcpBECondPagamentoClass
        Me.GestorEntidade = ERP.Comercial.CondsPagamento
        Me.DefCamposUtil = ERP.Comercial.CondsPagamento.DaDefCamposUtil()
    End Sub

    ''' <summary>
    ''' Exceptions from Actualiza overwrite Erros instead of propagating; warnings come back through
    ''' Avisos.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)


        Try
            Gestor.Actualiza(Objecto, Avisos)


        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean

        Dim i As Integer

        Try
            Dim lc = Lista()


            For Each k In lc
                i += 1
                Dim continuar As Boolean
                RaiseProgresso(i, lc.Count, continuar)
                If Not continuar Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(k.Item1), ParaDiff)

                ' This is an equality test, not the >= used elsewhere: Max = 2 stops after the
                ' second row, but a Max of 0 or less never matches i, which starts at 1, so all
                ' rows are read.
                If i = Max Then
                    Return True
                End If

            Next


            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try


    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            ' ColunasChave(0) is the same first key column that RemoverInterno reaches with First.
            Return Gestor.Existe(Linha(Me.ColunasChave(0)))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False

        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object

        Try
            ' An existing key opens the record for editing, otherwise a new EntidadeType instance
            ' is returned; Nothing comes only from this method's own catch.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(Me.ColunasChave(0)))
            End If
            Return Activator.CreateInstance(Me.EntidadeType)
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return Nothing

        End Try

    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean

        Try

            ' Remove runs only after ValidaRemocao succeeds; refusal reasons stay in Erros.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

End Class
