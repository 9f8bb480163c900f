' Stand-in for System.Data.OracleClient, since no Oracle server or client can be had: it hands
' every command on to MariaDB, in its Oracle mode, through MySqlConnector. ":NAME" binds become
' the connector's parameters, and Oracle's outer-join conditions "x = B.col(+)" become a LEFT JOIN
' of B on those conditions.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace System.Data.OracleClient
    Public Enum OracleType
        VarChar
    End Enum

    Public Class OracleConnection
        Friend ReadOnly Inner As MySqlConnection

        Public Sub New()
            Inner = New MySqlConnection()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Inner = New MySqlConnection(connectionString)
        End Sub

        Public Sub Open()
            Inner.Open()
            ' Unlike the real OracleConnection, whose Open starts an Oracle session, this one
            ' opens MariaDB and then switches the session to Oracle mode for the Oracle-style SQL
            ' it is given.
            Using cmd As New MySqlCommand("SET SESSION sql_mode = 'ORACLE'", Inner)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OracleParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OracleParameterCollection
        Inherits List(Of OracleParameter)

        ''' <summary>
        ''' The type argument is ignored in this stub and the parameter keeps only its name and
        ''' later value, unlike the real collection, which builds an OracleParameter of that
        ''' OracleType.
        ''' </summary>
        Public Overloads Function Add(ByVal name As String, ByVal type As OracleType) As OracleParameter
            Dim p As New OracleParameter With {.ParameterName = name}
            Add(p)
            Return p
        End Function
    End Class

    Public Class OracleCommand
        Public Property CommandText As String
        Public Property Connection As OracleConnection
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Private Shared ReadOnly OuterJoin As String = "\s+AND\s+([\w.]+\s*=\s*(\w+)\.\w+)\s*\(\+\)"

        ''' <summary>Oracle's "A.x = B.y(+)" conditions become "FROM ... A LEFT JOIN table B ON ...".</summary>
        Private Shared Function ToMariaDb(ByVal sql As String) As String
            ' The real client sends CommandText to the server unchanged; here each "AND a =
            ' B.c(+)" condition, which must follow AND, is cut out and all of them become the ON
            ' of one LEFT JOIN on the alias of the first match, e.g. "FROM T A, U B WHERE A.k = 1
            ' AND A.x = B.x(+)" becomes "FROM T A LEFT JOIN U B ON A.x = B.x WHERE A.k = 1".
            Dim conds As MatchCollection = Regex.Matches(sql, OuterJoin, RegexOptions.IgnoreCase)
            If conds.Count > 0 Then
                Dim joined As New List(Of String)
                For Each m As Match In conds
                    joined.Add(m.Groups(1).Value)
                Next
                sql = Regex.Replace(sql, OuterJoin, " ", RegexOptions.IgnoreCase)
                sql = Regex.Replace(sql, "(FROM\s+\w+\s+\w+)\s*,\s*(\w+\s+" & conds(0).Groups(2).Value & ")\b",
                                    "$1 LEFT JOIN $2 ON " & String.Join(" AND ", joined), RegexOptions.IgnoreCase)
            End If
            ' Each ":NAME" becomes "@NAME" for the connector, unlike the real client, which binds
            ' ":NAME" itself; ExecuteReader adds "@" to each parameter name to match.
            Return Regex.Replace(sql, ":(\w+)", "@$1")
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Dim cmd As New MySqlCommand(ToMariaDb(CommandText), Connection.Inner)
            For Each p As OracleParameter In Parameters
                cmd.Parameters.AddWithValue("@" & p.ParameterName, p.Value)
            Next
            Return New OracleDataReader(cmd.ExecuteReader())
        End Function
    End Class

    ''' <summary>Reads the connector's rows; what DataTable.Load needs.</summary>
    Public Class OracleDataReader
        Inherits DbDataReader

        Private ReadOnly Inner As MySqlDataReader

        Friend Sub New(ByVal reader As MySqlDataReader)
            Inner = reader
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return Inner.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return Inner.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return Inner.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return Inner.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return Inner.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return Inner(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Inner(name)
            End Get
        End Property
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Inner.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Inner.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return Inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Inner.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return Inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return Inner.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return Inner.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Inner.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Inner.GetDouble(ordinal)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return Inner.GetEnumerator()
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return Inner.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Inner.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return Inner.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Inner.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Inner.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Inner.GetInt64(ordinal)
        End Function
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return Inner.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return Inner.GetOrdinal(name)
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            Return Inner.GetSchemaTable()
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Inner.GetString(ordinal)
        End Function
        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return Inner.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return Inner.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return Inner.IsDBNull(ordinal)
        End Function
        Public Overrides Function NextResult() As Boolean
            Return Inner.NextResult()
        End Function
        Public Overrides Function Read() As Boolean
            Return Inner.Read()
        End Function
        Public Overrides Sub Close()
            Inner.Close()
        End Sub
    End Class
End Namespace
