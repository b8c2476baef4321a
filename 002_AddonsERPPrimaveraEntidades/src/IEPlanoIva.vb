' Binds the generic entity importer to the VAT plan of accounting, identifying each record by Ano
' plus the IVA code. The constructor wires in the ERP's VAT plan manager, its user-field
' definitions and the SQL table name. Every method then goes through the typed Gestor property.
' Reading from the ERP turns each listed key into a data row. Writes, validation and removal pass
' the manager's messages back through the ByRef Erros and Avisos strings.
Imports Interop.CblBE900
Imports Interop.ICblBS900
Imports Interop.ErpBS900
Imports System.Windows.Forms

Class IEPlanoIva
  Inherits ImportadorEntidade

#Region "construtor"
  Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
    MyBase.New(ERP, SMO)
    RegistarColunaChave("Ano")
    RegistarColunaChave("IVA")
    RegistarNome("Plano Iva")
    RegistarNomePai({"Contabilidade", "Planos"})
    RegistarNomeTabelaSQL("PlanoIva")
    ' The entity instance, manager and user-field definitions all come from the same VAT plan and
    ' must stay matched.
    Entidade = New Interop.CblBE900.CblBEIVA
    GestorEntidade = ERP.Contabilidade.PlanoIVA
    DefCamposUtil = ERP.Contabilidade.PlanoIVA.DaDefCamposUtil
  End Sub
#End Region

#Region "interno"
  Protected ReadOnly Property Gestor() As Interop.ICblBS900.ICblBSPlanoIVA
    Get
      Return GestorEntidade
    End Get
  End Property

  ''' <summary>
  ''' Any exception raised by the manager is reduced to its message in Erros; warnings arrive
  ''' through Avisos.
  ''' </summary>
  Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
    Try
      Gestor.Actualiza(Objecto, Avisos)
    Catch ex As Exception
      Erros = ex.Message
    End Try
  End Sub
#End Region

#Region "Listas"

  Public Function Lista() As List(Of Tuple(Of String, String))
    Return ObterListaTupple()
  End Function

#End Region

#Region "Obter Dados do ERP ou FICHEIRO"
  ''' <summary>
  ''' Reports progress once per key before loading it, so a caller can cancel between records; any
  ''' exception shows a message box and yields False.
  ''' </summary>
  Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
    Try
      Dim lista = Me.Lista
      Dim i As Integer
      For Each Elemento In lista
        i += 1
        Dim continuar As Boolean
        RaiseProgresso(i, lista.Count, continuar)
        If (Not continuar) Then Return False

        ' Item1 and Item2 are the year and VAT code of the listed record, used to load it in full.
        AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Elemento.Item1, Elemento.Item2), ParaDiff)
        If (i = Max) Then Return True
      Next
      Return True
    Catch ex As Exception
      MsgBox(ex.ToString)
      Return False
    End Try
  End Function
#End Region

#Region "existe"
  Protected Overrides Function Existe(Linha As DataRow) As Boolean
    Try
      Dim Ano As Int16 = Linha("Ano")
      Dim cod As String = Linha("IVA")
      Dim b = Gestor.Existe(Ano, cod)
      ' The converted year and code are written back so the row holds exactly the key the manager
      ' was asked about.
      Linha("IVA") = cod
      Linha("Ano") = Ano
      Return b
    Catch ex As Exception
      MsgBox(ex.ToString)
      Return False
    End Try
  End Function
#End Region

#Region "validar"

  Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
    Try
      Gestor.ValidaActualizacao(Objecto, Erros)
    Catch ex As Exception
      Erros = ex.Message
    End Try
  End Sub
#End Region

#Region "Obter Objecto"
  Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
    Try

      ' Existe runs first and normalises the key cells, so the year read next already holds its
      ' Int16 value.
      If Existe(Linha) Then
        Dim Ano As Int16 = Linha("Ano")
        Dim cod As String = Linha("IVA")
        Dim o = Gestor.Edita(Ano, cod)
        Linha("IVA") = cod
        Linha("Ano") = Ano
        Return o
      Else
        Return Activator.CreateInstance(EntidadeType)
      End If
    Catch ex As Exception
      MsgBox(ex.ToString)
      Return Nothing
    End Try
  End Function

#End Region

#Region "Remover"
  Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
    Try
      Dim Ano As Int16 = Linha("Ano")
      Dim cod As String = Linha("IVA")
      ' A refused removal returns False with its reasons in Erros, leaving the record in place.
      Dim b = Gestor.ValidaRemocao(Ano, cod, Erros)
      Linha("IVA") = cod
      Linha("Ano") = Ano
      If b Then
        Gestor.Remove(Ano, cod)
        Linha("IVA") = cod
        Linha("Ano") = Ano
        Return True
      End If
      Return False
    Catch ex As Exception
      MsgBox(ex.ToString)
      Return False
    End Try
  End Function
#End Region

End Class
