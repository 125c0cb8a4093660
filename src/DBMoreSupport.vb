Imports System.Data.SqlServerCe
Imports System.Xml

''' <summary>
''' One open connection to a SQL Server Compact database file, with the helpers the form calls.
''' </summary>
Public Class DBMoreSupport

    Private moConnection As SqlCeConnection

    ''' <summary>
    ''' Uses the connection given, or else opens the file, creating the database when it is missing.
    ''' </summary>
    Public Sub New(ByVal connection As SqlCeConnection, ByVal filename As String)
        If connection Is Nothing Then
            If Not IO.File.Exists(filename) Then
                Call New SqlCeEngine("Data Source=" & filename).CreateDatabase()
            End If
            connection = New SqlCeConnection("Data Source=" & filename)
            connection.Open()
        End If
        moConnection = connection
    End Sub

    Public ReadOnly Property SQLConnection() As SqlCeConnection
        Get
            Return moConnection
        End Get
    End Property

    Public Function ExecuteNonQuery(ByVal sql As String) As Integer
        Return New SqlCeCommand(sql, moConnection).ExecuteNonQuery()
    End Function

    Public Function Reader(ByVal sql As String) As SqlCeDataReader
        Return New SqlCeCommand(sql, moConnection).ExecuteReader()
    End Function

    Public Function TableExists(ByVal table As String) As Boolean
        Return Answers("select * from " & table & " where 1 = 0")
    End Function

    Public Function FieldExists(ByVal table As String, ByVal field As String) As Boolean
        Return Answers("select " & field & " from " & table & " where 1 = 0")
    End Function

    ''' <summary>
    ''' True when the engine runs the query; a missing table or column is an engine error.
    ''' </summary>
    Private Function Answers(ByVal sql As String) As Boolean
        Try
            Reader(sql).Close()
            Return True
        Catch ex As SqlCeException
            Return False
        End Try
    End Function

    Public Sub AddField(ByVal table As String, ByVal field As String, ByVal type As String, ByVal size As Integer)
        ExecuteNonQuery("alter table " & table & " add " & field & " " & type & "(" & size & ")")
    End Sub

    ''' <summary>
    ''' Hands out the table's next id from idtable and moves its counter on; "" when it can't.
    ''' </summary>
    Public Function GetNewId(ByVal table As String) As String
        Try
            Dim query As New SqlCeCommand("select value from idtable where tablename = @table", moConnection)
            query.Parameters.AddWithValue("@table", table)
            Dim value As Object = query.ExecuteScalar()
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Dim update As New SqlCeCommand("update idtable set value = value + 1 where tablename = @table", moConnection)
            update.Parameters.AddWithValue("@table", table)
            update.ExecuteNonQuery()
            Return CStr(value)
        Catch ex As SqlCeException
            Return ""
        End Try
    End Function

    Public Sub ShowErrors(ByVal ex As SqlCeException)
        MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Writes query results as an XML document: under the root, one element per table holding one
    ''' ROW element per row, marked by its key column, with an element for every column.
    ''' </summary>
    Public Class DB2XML
        Private msFilename As String
        Private moConnection As SqlCeConnection
        Private moWriter As XmlTextWriter

        Public Sub New(ByVal filename As String, ByVal connection As SqlCeConnection)
            msFilename = filename
            moConnection = connection
        End Sub

        Public Sub OpenDoc(ByVal root As String)
            moWriter = New XmlTextWriter(msFilename, System.Text.Encoding.UTF8)
            moWriter.Formatting = Formatting.Indented
            moWriter.WriteStartDocument()
            moWriter.WriteStartElement(root)
        End Sub

        Public Sub AddTable(ByVal name As String, ByVal sql As String, ByVal key As String)
            Dim dr As SqlCeDataReader = New SqlCeCommand(sql, moConnection).ExecuteReader()
            moWriter.WriteStartElement(name)
            Do While dr.Read
                moWriter.WriteStartElement("ROW")
                moWriter.WriteAttributeString(key, dr.Item(key).ToString)
                For i As Integer = 0 To dr.FieldCount - 1
                    moWriter.WriteElementString(dr.GetName(i), dr.GetValue(i).ToString)
                Next
                moWriter.WriteEndElement()
            Loop
            dr.Close()
            moWriter.WriteEndElement()
        End Sub

        Public Sub EndDoc()
            moWriter.WriteEndDocument()
            moWriter.Close()
        End Sub
    End Class

End Class
