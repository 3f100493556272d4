Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts frmToyLauncher as the program shows it, in the app folder that XDG_CONFIG_HOME points at.
''' </summary>
Module Launcher
    Function AppPath() As String
        Return CommonFunctionCass.GetAppPath(AppConstClass.APP_NAME)
    End Function

    ''' <summary>Shows a new launcher; with fresh set, from an empty app folder and default settings.</summary>
    Function Start(Optional fresh As Boolean = True) As frmToyLauncher
        If fresh Then
            Directory.Delete(AppPath(), True)
            ToyLauncher.My.MySettings.Default.Reset()
        End If
        Dim frm As New frmToyLauncher
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Function GroupWindow(frm As frmToyLauncher) As frmGroupSelect
        Return frm.OwnedForms.OfType(Of frmGroupSelect)().First()
    End Function

    Function Tiles(frm As frmToyLauncher) As List(Of frmIcon)
        Return frm.listIcons
    End Function

    ''' <summary>Calls a protected or private method, such as OnMouseDown or an event handler.</summary>
    Function Raise(target As Object, method As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function
End Module
