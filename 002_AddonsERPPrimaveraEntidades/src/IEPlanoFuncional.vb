' Adapts the generic entity importer to the accounting functional plan, whose records are keyed by
' the pair Ano and Funcao. The constructor registers that key, the display names and the SQL
' table, and binds the ERP manager that the other methods reach through Gestor. Loading walks the
' key list and turns each record into a row. Existence checks, object lookup and removal read the
' two key cells; validation and update hand the object straight to the manager.
Imports Interop.CblBE900
Imports Interop.ICblBS900
Imports Interop.ErpBS900
Imports System.Windows.Forms

Class IEPlanoFuncional
  Inherits ImportadorEntidade

#Region "construtor"
  Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
    MyBase.New(ERP, SMO)
    ' Both columns together form the key, so a record is found by the year and function code pair.
    RegistarColunaChave("Ano")
    RegistarColunaChave("Funcao")
    RegistarNome("Plano Funcional")
    RegistarNomePai({"Contabilidade", "Planos"})
    RegistarNomeTabelaSQL("PlanoFuncional")
    Entidade = New Interop.CblBE900.CblBEFuncao
    GestorEntidade = ERP.Contabilidade.PlanoFuncional
    DefCamposUtil = ERP.Contabilidade.PlanoFuncional.DaDefCamposUtil
  End Sub
#End Region

#Region "interno"
  Protected ReadOnly Property Gestor() As Interop.ICblBS900.ICblBSPlanoFuncional
    Get
      Return GestorEntidade
    End Get
  End Property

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
  ''' Returns True when the list ends or Max records have been added. Example: with 10 keys and Max
  ''' = 3, three rows are added and True is returned; since i starts at 1, Max = 0 never matches and
  ''' every record loads.
  ''' </summary>
  Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
    Try
      Dim lista = Me.Lista
      Dim i As Integer
      For Each Elemento In lista
        i += 1
        ' continuar is passed by reference; unless RaiseProgresso sets it to True, loading stops
        ' here and returns False.
        Dim continuar As Boolean
        RaiseProgresso(i, lista.Count, continuar)
        If (Not continuar) Then Return False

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
      ' The cell is converted to Int16, so a non-numeric or out-of-range year throws, shows the
      ' message box and reports the record as absent.
      Dim Ano As Int16 = Linha("Ano")
      Dim cod As String = Linha("Funcao")
      Dim b = Gestor.Existe(Ano, cod)
      Linha("Funcao") = cod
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

      ' When the key is not found, or Existe itself failed, an empty instance of the entity type
      ' is returned for a new record.
      If Existe(Linha) Then
        Dim Ano As Int16 = Linha("Ano")
        Dim cod As String = Linha("Funcao")
        Dim o = Gestor.Edita(Ano, cod)
        Linha("Funcao") = cod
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
      Dim cod As String = Linha("Funcao")
      ' ValidaRemocao fills Erros with its reasons; Remove runs only when it returns True.
      Dim b = Gestor.ValidaRemocao(Ano, cod, Erros)
      Linha("Funcao") = cod
      Linha("Ano") = Ano
      If b Then
        Gestor.Remove(Ano, cod)
        Linha("Funcao") = cod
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
