Public Class MyApplication

    ' The application version
    Private Const msVersion As String = "v1.5"

    ' Debug Flag
    Private Const mfDebug As Boolean = False

    Public Function Version() As String
        Version = msVersion
    End Function

    Public Function DateCreated() As Date
        DateCreated = DateSerial(2007, 3, 5) 'YYYY, MM, DD
    End Function

    ''' <summary>
    ''' Returns a compile-time constant, so debug mode changes only by rebuilding.
    ''' </summary>
    Public Function DebugMode() As Boolean
        DebugMode = mfDebug
    End Function

    Public Function AppPath() As String
        ' The folder of the program's file.
        AppPath = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

End Class
