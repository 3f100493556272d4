' Resolves the application's data folder under the user's roaming application data and starts
' external programs. Launch errors are shown in a message box.
Imports System.Diagnostics

Public Class CommonFunctionCass

    Public Shared Function GetAppPath(ByVal strAppName As String) As String
        Dim strApplicationData As String
        Dim strAppPath As String

        '' Application Database Folder \User\Application Data
        strApplicationData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        strAppPath = IO.Path.Combine(strApplicationData, strAppName)

        ' Creating the folder here lets callers save files into it without checking first.
        If IO.Directory.Exists(strAppPath) = False Then
            IO.Directory.CreateDirectory(strAppPath)
        End If

        Return strAppPath
    End Function

    Public Shared Sub LaunchProgram(ByVal strProgramPath As String, ByVal strArguments As String)
        Dim infLaunched As New ProcessStartInfo

        '' Set Launch Program and Arguments
        infLaunched.FileName = strProgramPath
        infLaunched.Arguments = strArguments

        Try
            '' Launch Program
            Process.Start(infLaunched)
        Catch exp As Exception
            ' The error is shown but not rethrown, so callers cannot tell that the launch failed.
            MsgBox(exp.Message, MsgBoxStyle.Critical, "プログラム実行エラー")
        End Try

    End Sub

End Class
