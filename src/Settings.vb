''' <summary>
''' Keeps named string settings in a Visual Basic Collection keyed by name, in the order they are
''' added, and saves or loads only their values, one line each. Because the file holds no names,
''' ReadSettings assigns lines by position, so every setting must be added in the same order before
''' reading. A lookup of an absent name or a failed conversion is swallowed and returns Nothing, 0
''' or False, and SetValue then does nothing. The file methods return False on any exception, and
''' ReadSettings also returns False when the file is missing.
''' </summary>
Public Class Settings

    Private Class Setting
        Public Name As String
        Public Value As String
    End Class

    Private moSettings As Collection
    Public Sub New()
        MyBase.New()
        moSettings = New Collection
    End Sub

    Public Sub AddSetting(ByVal name As String, ByVal value As String)
        Dim oSet As New Setting
        oSet.Name = name
        oSet.Value = value
        Try
            ' Collection keys ignore case, so a repeated name throws; the message is shown in a
            ' box and the first setting stays.
            moSettings.Add(oSet, name)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub SetValue(ByVal name As String, ByVal value As String)
        Try
            Dim oSet As Setting = moSettings.Item(name)
            oSet.Value = value
        Catch
        End Try
    End Sub

    Public Function GetValue(ByVal name As String) As String
        Try
            Dim oSet As Setting = moSettings.Item(name)
            GetValue = oSet.Value
        Catch
        End Try
    End Function

    Public Function GetInteger(ByVal name As String) As Integer
        Try
            Dim oSet As Setting = moSettings.Item(name)
            GetInteger = CInt(oSet.Value)
        Catch
        End Try
    End Function

    Public Function GetBoolean(ByVal name As String) As Boolean
        Try
            Dim oSet As Setting = moSettings.Item(name)
            GetBoolean = CBool(oSet.Value)
        Catch
        End Try
    End Function

    Public Function WriteSettings(ByVal filename As String) As Boolean
        Dim iIndex As Integer
        Dim oSet As Setting
        Dim oWrite As IO.StreamWriter
        Try
            oWrite = IO.File.CreateText(filename)
            For iIndex = 1 To moSettings.Count
                oSet = moSettings(iIndex)
                oWrite.WriteLine(oSet.Value)
            Next iIndex
            oWrite.Close()
        Catch
            WriteSettings = False
            Exit Function
        End Try
        WriteSettings = True
    End Function

    Public Function ReadSettings(ByVal filename As String) As Boolean
        Dim iIndex As Integer
        Dim oSet As Setting
        Dim oReader As IO.StreamReader
        If Not IO.File.Exists(filename) Then
            ReadSettings = False
            Exit Function
        End If
        Try
            oReader = IO.File.OpenText(filename)
            For iIndex = 1 To moSettings.Count
                oSet = moSettings.Item(iIndex)
                ' Past the end of the file, ReadLine returns Nothing, so settings beyond the last
                ' line get Nothing as their value.
                oSet.Value = oReader.ReadLine
            Next iIndex
            oReader.Close()
        Catch
            ReadSettings = False
            Exit Function
        End Try
        ReadSettings = True
    End Function

End Class
