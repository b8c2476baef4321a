''' <summary>
''' Keeps current-account headings (table RubricasCCT) from the ERP's commercial module in step with
''' DataRow-based import rows, keyed by the single Rubrica column. The constructor passes the
''' heading entity, the RubricasCCT manager and its user-field definitions to ImportadorEntidade,
''' and Gestor re-exposes that manager with its typed interface. Reads load each key from Lista
''' through Gestor.Edita, and writes validate and then save through the manager. Every row lookup
''' uses the first entry of ColunasChave, and the only column registered with RegistarColunaChave is
''' Rubrica.
''' </summary>
Friend Class IERubricasContaCorrente
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarColunaChave("Rubrica")
        RegistarNome("Rubricas de Conta Corrente")
        RegistarNomePai({"Contabilidade", "Outras Tabelas"})
        RegistarNomeTabelaSQL("RubricasCCT")
        Me.Entidade = New Interop.GcpBE900.GcpBERubricaCCTClass
        Me.GestorEntidade = DirectCast(ERP.Comercial, Interop.IGcpBS900._IGcpBS).RubricasCCT
        Me.DefCamposUtil = DirectCast(DirectCast(ERP.Comercial, Interop.IGcpBS900._IGcpBS).RubricasCCT, Interop.IGcpBS900._IGcpBSRubricasCCT).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSRubricasCCT
        Get
            Return CType(MyBase.GestorEntidade, Interop.IGcpBS900.IGcpBSRubricasCCT)
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Unlike the validation call, Actualiza here also receives Avisos, so the manager's
            ' warnings reach the caller alongside Erros.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other importers: progress is raised before each key, Continuar left
    ''' False cancels with a False result, and after Max rows the method returns True early.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Lista As List(Of Tuple(Of String)) = Me.Lista
            Dim Contador As Integer

            Dim Continuar As Boolean
            For Each Chave As Tuple(Of String) In Lista

                Contador += 1

                RaiseProgresso(Contador, Lista.Count, Continuar)

                If Continuar = False Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Chave.Item1), ParaDiff)

                If Contador >= Max Then
                    Return True
                End If
            Next Chave

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns False both for an absent heading and for any exception, and the exception also shows
    ''' a message box.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' An existing heading is loaded for editing; otherwise a blank EntidadeType instance is
    ''' created for the row to fill; Nothing signals an exception.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object

        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean

        Try
            ' ValidaRemocao writes its reason into Erros, and Remove runs only when it passes; a
            ' thrown exception leaves Erros unchanged and returns False.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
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
