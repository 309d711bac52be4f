' Keeps shared application state: the options, the one debug project that loadDebugProject
' creates, and the program's folder.
Imports System.Reflection

Class zApp

    Public Shared options As New ApplicationOptions
    Public Shared debugger As debugProject

    Public Shared Function loadDebugProject(ByRef filename As String, ByRef frm As Form2) As Boolean
        Try
            ' Set before the constructor runs; a failed load sets it back to Nothing.
            debugger = New debugProject
            debugger.constructor(filename, frm)
            Return True
        Catch
            debugger = Nothing
            Return False
        End Try
    End Function

    Public Shared Function isADebuggingProject() As Boolean
        Return debugger IsNot Nothing
    End Function

    Public Shared Function AppPath() As String

        Dim s As String

        ' Unifies the separators so both searches below can match.
        s = Assembly.GetExecutingAssembly.Location.Replace("/", "\")

        Dim i As Integer

        i = s.IndexOf("\bin\")


        ' Without "\bin\", the path is cut at the last backslash: "C:\app\x.exe" gives "C:\app",
        ' while "C:\p\bin\x.exe" gives "C:\p".
        If i = -1 Then
            i = s.LastIndexOf("\")
        End If

        s = Left(s, i)

        Return s

    End Function

End Class
