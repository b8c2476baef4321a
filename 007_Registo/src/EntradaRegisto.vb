' Holds one log entry as a data-contract record and renders it as labelled text. The constructor
' stamps the local time and stores the integer Id as the string Id. ParaTexto lists the Id, time,
' type, code and description, and adds the detail block only when Detalhe is non-empty.
Imports System.Runtime.Serialization

<DataContract()>
Public Class EntradaRegisto
    <DataMember()>
    Public Property Codigo As Integer
    <DataMember()>
    Public Property DataHora As DateTime
    <DataMember()>
    Public Property Descricao As String = ""
    <DataMember()>
    Public Property Detalhe As String = ""
    <DataMember()>
    Public Property Tipo As EventLogEntryType
    <DataMember()>
    Public Property Categoria As String
    <DataMember()>
    Public Property Id As String

    Public Sub New(Id As Integer, Tipo As EventLogEntryType, Categoria As String, Descricao As String, Optional Detalhe As String = "", Optional Codigo As Integer = 1)
        Me.Id = Id
        DataHora = Now
        Me.Codigo = Codigo
        Me.Categoria = Categoria
        Me.Detalhe = Detalhe
        Me.Descricao = Descricao
        Me.Tipo = Tipo
    End Sub

    Public Function ParaTexto() As String
        Dim Resultado As String = "[Id]: " & Id & Environment.NewLine
        Resultado &= "[Data/hora]: " & DataHora & Environment.NewLine
        ' Tipo is shown twice, first as its numeric value and then as its enum name, for example 1
        ' - Error.
        Resultado &= "[Relevância]: " & Tipo & " - " & [Enum].GetName(GetType(EventLogEntryType), Tipo) & Environment.NewLine
        Resultado &= "[Código]: " & Codigo & Environment.NewLine
        Resultado &= "[Descrição]: " & Descricao
        If Detalhe.Length > 0 Then
            Resultado &= Environment.NewLine & "[Detalhe]:" & Environment.NewLine & Detalhe
        End If
        Return Resultado
    End Function

End Class
