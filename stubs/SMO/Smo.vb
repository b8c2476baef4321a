' Stand-in for SQL Server Management Objects (Microsoft.SqlServer.Management.Common and .Smo):
' SQL Server can't be had here. A server connected from a connection string answers, for the
' database "PRI" & company, the tables of that company of the ERP stand-in (stubs/ERP): each
' column's name, SQL type and length, from the DataColumn's type and MaxLength.
Imports System.Data.SqlClient

Namespace Common

    ''' <summary>The connection a Server reads its databases through; it is never opened.</summary>
    Public Class ServerConnection
        Public ReadOnly Property ConnectionString As String
        Public ReadOnly Property DatabaseName As String

        Public Sub New(Ligacao As SqlConnection)
            ConnectionString = Ligacao.ConnectionString
            DatabaseName = New SqlConnectionStringBuilder(Ligacao.ConnectionString).InitialCatalog
        End Sub
    End Class

End Namespace

Namespace Smo

    Public Enum SqlDataType
        None
        BigInt
        Bit
        [Char]
        DateTime
        [Decimal]
        Float
        Int
        NChar
        NText
        NVarChar
        Real
        SmallInt
        Text
        TinyInt
        UniqueIdentifier
        VarChar
    End Enum

    Public Class Server
        Public ReadOnly Property ConnectionContext As Common.ServerConnection
        Public ReadOnly Property Databases As New DatabaseCollection

        ''' <summary>The local server: the same company store.</summary>
        Public Sub New()
        End Sub

        Public Sub New(Ligacao As Common.ServerConnection)
            ConnectionContext = Ligacao
        End Sub

        ''' <summary>Which properties are loaded up front: everything is read at once here.</summary>
        Public Sub SetDefaultInitFields(Todos As Boolean)
        End Sub

        Public Sub SetDefaultInitFields(Tipo As Type, ParamArray Campos() As String)
        End Sub
    End Class

    ''' <summary>The company databases: "PRI" &amp; the company code of the ERP stand-in.</summary>
    Public Class DatabaseCollection
        Private ReadOnly pBases As New Dictionary(Of String, Database)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The database, or Nothing when no company of that code exists.</summary>
        Default Public ReadOnly Property Item(Nome As String) As Database
            Get
                If Not pBases.ContainsKey(Nome) Then
                    If Not Nome.StartsWith("PRI", StringComparison.OrdinalIgnoreCase) OrElse
                       Not IO.File.Exists(Interop.Nucleo.Empresa.FicheiroDe(Nome.Substring(3))) Then Return Nothing
                    pBases(Nome) = New Database(Nome, New Interop.Nucleo.Empresa(Nome.Substring(3)))
                End If
                Return pBases(Nome)
            End Get
        End Property
    End Class

    Public Class Database
        Public ReadOnly Property Name As String
        Public ReadOnly Property Tables As TableCollection

        Public Sub New(Nome As String, Empresa As Interop.Nucleo.Empresa)
            Name = Nome
            Tables = New TableCollection(Empresa)
        End Sub
    End Class

    Public Class TableCollection
        Private ReadOnly pEmpresa As Interop.Nucleo.Empresa

        Public Sub New(Empresa As Interop.Nucleo.Empresa)
            pEmpresa = Empresa
        End Sub

        ''' <summary>The table; one the company has not got yet has no columns, as the ERP stand-in
        ''' reads a missing table as an empty one.</summary>
        Default Public ReadOnly Property Item(Nome As String) As Table
            Get
                Return New Table(If(pEmpresa.Tabela(Nome), New DataTable(Nome)))
            End Get
        End Property
    End Class

    Public MustInherit Class TableViewTableTypeBase
        Public ReadOnly Property Name As String
        Public ReadOnly Property Columns As New ColumnCollection

        Protected Sub New(Origem As DataTable)
            Name = Origem.TableName
            For Each C As DataColumn In Origem.Columns
                Columns.Adiciona(New Column(C.ColumnName, DataType.De(C)))
            Next
        End Sub
    End Class

    Public Class Table
        Inherits TableViewTableTypeBase

        Public Sub New(Origem As DataTable)
            MyBase.New(Origem)
        End Sub
    End Class

    Public Class ColumnCollection
        Private ReadOnly pColunas As New Dictionary(Of String, Column)(StringComparer.OrdinalIgnoreCase)

        Friend Sub Adiciona(Coluna As Column)
            pColunas(Coluna.Name) = Coluna
        End Sub

        Public Function Contains(Nome As String) As Boolean
            Return pColunas.ContainsKey(Nome)
        End Function

        Default Public ReadOnly Property Item(Nome As String) As Column
            Get
                Return If(pColunas.ContainsKey(Nome), pColunas(Nome), Nothing)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return pColunas.Count
            End Get
        End Property
    End Class

    Public Class Column
        Public ReadOnly Property Name As String
        Public ReadOnly Property DataType As DataType

        Public Sub New(Nome As String, Tipo As DataType)
            Name = Nome
            DataType = Tipo
        End Sub
    End Class

    Public Class DataType
        Public ReadOnly Property SqlDataType As SqlDataType
        ''' <summary>Characters of a text column; -1 when it has no limit.</summary>
        Public ReadOnly Property MaximumLength As Integer

        Public Sub New(Tipo As SqlDataType, Optional Comprimento As Integer = 0)
            SqlDataType = Tipo
            MaximumLength = Comprimento
        End Sub

        Public ReadOnly Property IsStringType As Boolean
            Get
                Return {SqlDataType.Char, SqlDataType.NChar, SqlDataType.VarChar, SqlDataType.NVarChar,
                        SqlDataType.Text, SqlDataType.NText}.Contains(SqlDataType)
            End Get
        End Property

        ''' <summary>The SQL type of a company column: text with a MaxLength is nvarchar(n), without
        ''' one ntext.</summary>
        Friend Shared Function De(Coluna As DataColumn) As DataType
            Select Case Type.GetTypeCode(Coluna.DataType)
                Case TypeCode.String, TypeCode.Char
                    Return If(Coluna.MaxLength > 0, New DataType(SqlDataType.NVarChar, Coluna.MaxLength), New DataType(SqlDataType.NText, -1))
                Case TypeCode.Boolean : Return New DataType(SqlDataType.Bit)
                Case TypeCode.Byte, TypeCode.SByte : Return New DataType(SqlDataType.TinyInt)
                Case TypeCode.Int16 : Return New DataType(SqlDataType.SmallInt)
                Case TypeCode.Int32, TypeCode.UInt16 : Return New DataType(SqlDataType.Int)
                Case TypeCode.Int64, TypeCode.UInt32, TypeCode.UInt64 : Return New DataType(SqlDataType.BigInt)
                Case TypeCode.Single : Return New DataType(SqlDataType.Real)
                Case TypeCode.Double : Return New DataType(SqlDataType.Float)
                Case TypeCode.Decimal : Return New DataType(SqlDataType.Decimal)
                Case TypeCode.DateTime : Return New DataType(SqlDataType.DateTime)
            End Select
            If Coluna.DataType Is GetType(Guid) Then Return New DataType(SqlDataType.UniqueIdentifier)
            Return New DataType(SqlDataType.None)
        End Function
    End Class

End Namespace
