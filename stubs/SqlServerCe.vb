' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which has no build that runs here:
' the members Logi.NET calls, handing the work to SQLite through Mono.Data.Sqlite. It keeps what
' SQL Server Compact does that the program relies on: nvarchar compares without regard to case,
' datetime compares, sorts and reads back as a date whatever literal form the SQL writes it in,
' and an engine error raises SqlCeException.
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeException
        Inherits DbException

        Friend Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        ''' <summary>
        ''' Runs one call into SQLite and raises its error as SqlCeException.
        ''' </summary>
        Friend Shared Function Engine(Of T)(ByVal work As Func(Of T)) As T
            Try
                Return work()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Function
    End Class

    Public Class SqlCeEngine
        Private ReadOnly msConnectionString As String

        Public Sub New(ByVal connectionString As String)
            msConnectionString = connectionString
        End Sub

        Public Sub CreateDatabase()
            Dim connection As New SqlCeConnection(msConnectionString)
            connection.Open()
            ' SQLite writes the file with its first statement.
            Call New SqlCeCommand("PRAGMA user_version = 1", connection).ExecuteNonQuery()
            connection.Close()
        End Sub
    End Class

    Public Class SqlCeConnection
        Friend ReadOnly Connection As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(DateCollation))
        End Sub

        ''' <summary>
        ''' The file is the connection string's Data Source; a path written with backslashes names
        ''' the file that Mono's MONO_IOMAP=all maps it to.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            Dim path As String = CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
            Connection = New SqliteConnection("Data Source=" & path)
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class SqlCeCommand
        Private ReadOnly moCommand As SqliteCommand

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            ' Columns are declared with the comparisons SQL Server Compact gives these types.
            If Regex.IsMatch(commandText, "^\s*(create|alter)\s+table", RegexOptions.IgnoreCase) Then
                commandText = Regex.Replace(commandText, "\bdatetime\b", "$0 COLLATE SQLCEDATE", RegexOptions.IgnoreCase)
                commandText = Regex.Replace(commandText, "\bnvarchar\s*\(\s*\d+\s*\)", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
            End If
            moCommand = New SqliteCommand(commandText, connection.Connection)
        End Sub

        Public ReadOnly Property Parameters() As SqlCeParameterCollection
            Get
                Return New SqlCeParameterCollection(moCommand.Parameters)
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return SqlCeException.Engine(Function() moCommand.ExecuteNonQuery())
        End Function

        Public Function ExecuteScalar() As Object
            Return SqlCeException.Engine(Function() moCommand.ExecuteScalar())
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(SqlCeException.Engine(Function() moCommand.ExecuteReader()))
        End Function
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly moParameters As SqliteParameterCollection

        Friend Sub New(ByVal parameters As SqliteParameterCollection)
            moParameters = parameters
        End Sub

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            moParameters.AddWithValue(parameterName, value)
        End Sub
    End Class

    Public Class SqlCeDataReader
        Private ReadOnly moReader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            moReader = reader
        End Sub

        Public Function Read() As Boolean
            Return SqlCeException.Engine(Function() moReader.Read())
        End Function

        Public ReadOnly Property FieldCount() As Integer
            Get
                Return moReader.FieldCount
            End Get
        End Property

        Public Function GetName(ByVal i As Integer) As String
            Return moReader.GetName(i)
        End Function

        Public Function IsDBNull(ByVal i As Integer) As Boolean
            Return moReader.IsDBNull(i)
        End Function

        Public Function GetString(ByVal i As Integer) As String
            Return moReader.GetString(i)
        End Function

        ''' <summary>
        ''' A datetime column holds the text of the literal it was written with; it reads back as a
        ''' Date.
        ''' </summary>
        Public Function GetValue(ByVal i As Integer) As Object
            If String.Equals(moReader.GetDataTypeName(i), "datetime", StringComparison.OrdinalIgnoreCase) AndAlso Not moReader.IsDBNull(i) Then
                Return Date.Parse(moReader.GetString(i), CultureInfo.InvariantCulture)
            End If
            Return moReader.GetValue(i)
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(moReader.GetOrdinal(name))
            End Get
        End Property

        Public Sub Close()
            moReader.Close()
        End Sub
    End Class

    ''' <summary>
    ''' Orders the text of two datetime values as dates ('2026/3/5' equals '2026-3-5'); text that
    ''' is no date compares as text.
    ''' </summary>
    <SqliteFunction(Name:="SQLCEDATE", FuncType:=FunctionType.Collation)>
    Friend Class DateCollation
        Inherits SqliteFunction

        Public Overrides Function Compare(ByVal param1 As String, ByVal param2 As String) As Integer
            Dim date1, date2 As Date
            If Date.TryParse(param1, CultureInfo.InvariantCulture, DateTimeStyles.None, date1) AndAlso
               Date.TryParse(param2, CultureInfo.InvariantCulture, DateTimeStyles.None, date2) Then
                Return date1.CompareTo(date2)
            End If
            Return String.CompareOrdinal(param1, param2)
        End Function
    End Class

End Namespace
