' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono does not implement.
' It declares only the members this project calls and does the work through Mono.Data.Sqlite:
' the .mdb named by "Data Source=" is opened as an SQLite file, the SQL text runs unchanged and
' each "?" takes the parameter values in the order they were added, as OLE DB binds them.
' The Jet database password is not checked: the SQLite files carry none.
' Compiled into GoogleCalendar.exe only when the build is not on Windows (see the .vbproj).
Option Strict On
Option Explicit On

Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Unlike the real OleDbConnection, this class does not derive from DbConnection, so it cannot
    ''' be passed where a DbConnection or IDbConnection is expected.
    ''' </summary>
    Public Class OleDbConnection
        Implements IDisposable

        Private mSqlite As SqliteConnection

        Public Property ConnectionString As String = String.Empty

        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                Return mSqlite
            End Get
        End Property

        ''' <summary>Opens the file of "Data Source="; a missing file is refused as Jet refuses it.</summary>
        Public Sub Open()
            Dim strPath As String = String.Empty
            For Each strPart As String In ConnectionString.Split(";"c)
                ' Only a "Data Source=" key written with no spaces around "=" is found here,
                ' whereas the real connection-string parser also accepts "Data Source = x".
                If strPart.Trim().StartsWith("Data Source=", StringComparison.OrdinalIgnoreCase) Then
                    strPath = strPart.Trim().Substring("Data Source=".Length)
                End If
            Next
            mSqlite = New SqliteConnection("Data Source=" & strPath.Replace("\", "/") & ";FailIfMissing=True")
            mSqlite.Open()
        End Sub

        Public Sub Close()
            If mSqlite IsNot Nothing Then mSqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If mSqlite IsNot Nothing Then mSqlite.Dispose()
            mSqlite = Nothing
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Me)
        End Function

    End Class

    Public Class OleDbParameterCollection

        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>The name is not used: values bind to "?" by position.</summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub

    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly mConnection As OleDbConnection

        Public Property CommandText As String = String.Empty
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Friend Sub New(ByVal connection As OleDbConnection)
            mConnection = connection
        End Sub

        Private Function CreateSqliteCommand() As SqliteCommand
            ' If Open was never called, Sqlite is Nothing and this throws a
            ' NullReferenceException, where the real command throws an InvalidOperationException
            ' for a connection that is not open.
            Dim cmd As SqliteCommand = mConnection.Sqlite.CreateCommand()
            cmd.CommandText = CommandText
            For Each value As Object In Parameters.Values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(CreateSqliteCommand().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = CreateSqliteCommand()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = CreateSqliteCommand()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Dispose does nothing in this stub, while the real command releases its provider
        ''' resources.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>Hands each member to the SQLite reader it wraps (SqliteDataReader is sealed).</summary>
    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly mReader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            mReader = reader
        End Sub

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mReader(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mReader(name)
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mReader.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mReader.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mReader.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mReader.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mReader.RecordsAffected
            End Get
        End Property

        Public Overrides Sub Close()
            mReader.Close()
        End Sub

        Public Overrides Function Read() As Boolean
            Return mReader.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return mReader.NextResult()
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return mReader.GetSchemaTable()
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return DirectCast(mReader, IEnumerable).GetEnumerator()
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return mReader.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return mReader.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return mReader.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return mReader.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return mReader.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(ByVal values As Object()) As Integer
            Return mReader.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return mReader.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return mReader.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return mReader.GetByte(ordinal)
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Byte(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mReader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return mReader.GetChar(ordinal)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Char(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mReader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return mReader.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return mReader.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return mReader.GetDouble(ordinal)
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return mReader.GetFloat(ordinal)
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return mReader.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return mReader.GetInt16(ordinal)
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return mReader.GetInt32(ordinal)
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return mReader.GetInt64(ordinal)
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return mReader.GetString(ordinal)
        End Function

    End Class

End Namespace
