Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts frmToyLauncher as the program shows it, in the app folder that XDG_CONFIG_HOME points at,
''' and answers the modal dialogs that its jobs open.
''' </summary>
Module Launcher
    Function AppPath() As String
        Return CommonFunctionCass.GetAppPath(AppConstClass.APP_NAME)
    End Function

    Function LauncherFile() As String
        Return Path.Combine(AppPath(), "Launcher.xml")
    End Function

    ''' <summary>
    ''' Closes what an earlier test left open and shows a new launcher; with fresh set, from an empty
    ''' app folder and default settings.
    ''' </summary>
    Function Start(Optional fresh As Boolean = True) As frmToyLauncher
        For Each frm In Application.OpenForms.OfType(Of frmToyLauncher)().ToList()
            frm.Close()
        Next
        If fresh Then
            Directory.Delete(AppPath(), True)
            ToyLauncher.My.MySettings.Default.Reset()
        End If
        Dim launcher As New frmToyLauncher
        launcher.Show()
        Application.DoEvents()
        Return launcher
    End Function

    Function GroupWindow(launcher As frmToyLauncher) As frmGroupSelect
        Return launcher.OwnedForms.OfType(Of frmGroupSelect)().First()
    End Function

    Function Tiles(launcher As frmToyLauncher) As List(Of frmIcon)
        Return launcher.listIcons
    End Function

    ''' <summary>Calls a protected or private method, such as OnMouseDown or an event handler.</summary>
    Function Raise(target As Object, method As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    Sub Press(tile As frmIcon, keyData As Keys)
        Raise(tile, "OnKeyDown", New KeyEventArgs(keyData))
    End Sub

    Sub Mouse(control As Control, method As String, button As MouseButtons, x As Integer, y As Integer)
        Raise(control, method, New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    ''' <summary>Drops files on the tile as a drag with the given effect (Copy for Ctrl held).</summary>
    Sub Drop(tile As frmIcon, effect As DragDropEffects, file As String)
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        Raise(tile.pbxIcon, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, effect))
    End Sub

    ''' <summary>Pumps messages for a while, so that timers tick.</summary>
    Sub Wait(milliseconds As Integer)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Runs act; each modal dialog it opens gets the next reply from a timer: a button text to click,
    ''' or a Sub taking the dialog. Returns the titles of the dialogs answered.
    ''' </summary>
    Function Answer(act As Action, ParamArray replies() As Object) As List(Of String)
        Dim titles As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                Dim dlg = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                If dlg Is Nothing OrElse titles.Count = replies.Length Then Return
                answered.Add(dlg)
                titles.Add(dlg.Text)
                Dim reply = replies(titles.Count - 1)
                If TypeOf reply Is String Then
                    Click(dlg, reply)
                Else
                    CType(reply, [Delegate]).DynamicInvoke(dlg)
                End If
            End Sub
        tmr.Start()
        act()
        tmr.Dispose()
        Return titles
    End Function

    ''' <summary>A reply for InputBox: types the text, then clicks OK.</summary>
    Function Typed(text As String) As Action(Of Form)
        Return Sub(dlg)
                   dlg.Controls.OfType(Of TextBox)().Single().Text = text
                   Click(dlg, "OK")
               End Sub
    End Function

    Sub Click(dlg As Form, button As String)
        dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
    End Sub
End Module
