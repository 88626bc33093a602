' Stand-in for ODP.NET (Oracle.DataAccess.Client) and the Oracle server, which can't be had here.
' Every call is handed on to MySqlConnector against MariaDB; each connection runs in sql_mode ORACLE,
' so the program's Oracle SQL (nvl, SEQ.nextval, dual, sysdate, to_char) runs as written.
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace Oracle.DataAccess.Client

    Public Class OracleConnection
        Implements IDisposable

        Friend ReadOnly Inner As New MySqlConnection
        Private mstrConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>ODP.NET's "User Id=..;Password=..;Data Source=//host:port/database".</summary>
        Public Property ConnectionString As String
            Get
                Return mstrConnectionString
            End Get
            Set(ByVal value As String)
                mstrConnectionString = value
                Inner.ConnectionString = Translate(value)
            End Set
        End Property

        Friend Shared Function Translate(ByVal odp As String) As String
            Dim b As New MySqlConnectionStringBuilder
            b.IgnoreCommandTransaction = True
            b.AllowUserVariables = True
            b.CharacterSet = "utf8mb4"
            For Each part As String In odp.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i < 0 Then Continue For
                Dim key As String = part.Substring(0, i).Trim.ToLowerInvariant.Replace(" ", "")
                Dim value As String = part.Substring(i + 1).Trim
                ' Only the user, password and data source keys are read; other ODP.NET keys such
                ' as Pooling or Connection Timeout are dropped, and a part without "=" is skipped.
                Select Case key
                    Case "userid", "user" : b.UserID = value
                    Case "password" : b.Password = value
                    Case "datasource"
                        ' //host:port/database
                        Dim m As Match = Regex.Match(value, "^/*([^:/]+)(?::(\d+))?/(.+)$")
                        If m.Success Then
                            b.Server = m.Groups(1).Value
                            If m.Groups(2).Success Then b.Port = CUInt(m.Groups(2).Value)
                            b.Database = m.Groups(3).Value
                        Else
                            ' A data source with no /database part, such as a TNS alias, is used
                            ' whole as the host name here, whereas ODP.NET resolves it as a net
                            ' service name.
                            b.Server = value
                        End If
                End Select
            Next
            Return b.ConnectionString
        End Function

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
            Using cmd As New MySqlCommand("SET SESSION sql_mode='ORACLE'", Inner)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            Return New OracleTransaction(Inner.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OracleTransaction
        Friend ReadOnly Inner As MySqlTransaction

        Friend Sub New(ByVal tx As MySqlTransaction)
            Inner = tx
        End Sub

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public Class OracleParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OracleParameterCollection
        Inherits System.Collections.ObjectModel.Collection(Of OracleParameter)

        Public Overloads Function Add(ByVal name As String, ByVal value As Object) As OracleParameter
            Dim p As New OracleParameter(name, value)
            MyBase.Add(p)
            Return p
        End Function
    End Class

    Public Class OracleCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        ''' <summary>
        ''' CommandType is never read: Build always sends CommandText as SQL text, while ODP.NET
        ''' calls a stored procedure by name when this is StoredProcedure.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OracleConnection
        ''' <summary>Kept for callers; ODP.NET commands join the connection's transaction anyway.</summary>
        Public Property Transaction As OracleTransaction
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal cnn As OracleConnection)
            CommandText = sql
            Connection = cnn
        End Sub

        ''' <summary>:NAME placeholders outside quoted text become MySqlConnector's @NAME.</summary>
        Friend Shared Function TranslateSql(ByVal sql As String) As String
            ' Quoted literals are matched first and returned unchanged, so "where a = ':X' and b =
            ' :ID" becomes "where a = ':X' and b = @ID"; names beginning with a digit such as :1,
            ' which Oracle accepts, are left as they are.
            Return Regex.Replace(sql, "'(?:[^']|'')*'|:([A-Za-z_][A-Za-z0-9_]*)",
                Function(m As Match) If(m.Groups(1).Success, "@" & m.Groups(1).Value, m.Value))
        End Function

        Private Function Build() As MySqlCommand
            Dim cmd As New MySqlCommand(TranslateSql(CommandText), Connection.Inner)
            ' Parameters are bound by name here, while ODP.NET binds by position unless BindByName
            ' is set, so in this stub the order in which they were added does not matter.
            For Each p As OracleParameter In Parameters
                cmd.Parameters.AddWithValue("@" & p.ParameterName.TrimStart(":"c), If(p.Value, DBNull.Value))
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(Build().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As MySqlCommand = Build()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As MySqlCommand = Build()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Empty in this stub, unlike ODP.NET, where Dispose frees the command's resources.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A data reader over MySqlConnector's; DataTable.Load takes it as any IDataReader.</summary>
    Public Class OracleDataReader
        Inherits DbDataReader

        Private ReadOnly Inner As MySqlDataReader

        Friend Sub New(ByVal reader As MySqlDataReader)
            Inner = reader
        End Sub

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
        Public Overrides Sub Close()
            Inner.Close()
        End Sub
        Public Overrides Function Read() As Boolean
            Return Inner.Read()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return Inner.NextResult()
        End Function
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return Inner.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return Inner.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return Inner.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return Inner.GetValue(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Inner.GetValue(Inner.GetOrdinal(name))
            End Get
        End Property
        Public Overrides Function GetSchemaTable() As DataTable
            Return Inner.GetSchemaTable()
        End Function
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return Inner.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return Inner.GetOrdinal(name)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return Inner.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return Inner.GetFieldType(ordinal)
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
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return Inner.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Inner.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Inner.GetDouble(ordinal)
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
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Inner.GetString(ordinal)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
    End Class

End Namespace
