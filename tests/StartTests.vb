Imports System.IO
Imports System.Xml
Imports ToyLauncher.My

Public Class StartTests
    <Fact>
    Sub FirstStartCreatesOneGroupWithOneTileAndTheNextStartLoadsIt()
        ' A fresh start writes Launcher.xml with one group named NEW_GROUP_NAME holding one icon.
        ' It also writes Environment.xml with an empty password.
        Dim launcher = Start()
        Dim doc As New XmlDocument
        doc.Load(LauncherFile())
        Dim group = CType(doc.DocumentElement.ChildNodes(0), XmlElement)
        Assert.Equal(1, doc.DocumentElement.ChildNodes.Count)
        Assert.Equal(AppConstClass.NEW_GROUP_NAME, group.GetAttribute("Name"))
        Assert.Equal(1, group.ChildNodes.Count)
        Dim env As New XmlDocument
        env.Load(Path.Combine(AppPath(), "Environment.xml"))
        Assert.Equal("", env.GetElementsByTagName("PASSWORD")(0).Attributes("Value").Value)
        ' The GUID is kept so the second start can be checked to reload this same tile rather than
        ' create a new one.
        Dim guid = Tiles(launcher)(0).thisGUID
        Assert.True(Tiles(launcher)(0).Visible)
        Assert.True(GroupWindow(launcher).Visible)

        ' Start(False) closes the first launcher and builds a new one from the files it saved.
        launcher = Start(False)
        Assert.Equal(guid, Tiles(launcher).Single().thisGUID)
        Assert.Equal(AppConstClass.NEW_GROUP_NAME, GroupWindow(launcher).tcGroup.SelectedTab.Text)
    End Sub

    <Fact>
    Sub HotKeyHidesAndShowsAllTiles()
        Dim launcher = Start()
        ' A second tile is added first, so the hot-key message must act on more than one tile. The
        ' first message hides them all and the second shows them again.
        Press(Tiles(launcher)(0), Keys.Alt Or Keys.D)
        Dim hotKey = Message.Create(launcher.Handle, &H312, IntPtr.Zero, IntPtr.Zero)
        Raise(launcher, "WndProc", hotKey)
        Assert.All(Tiles(launcher), Sub(t) Assert.False(t.Visible))
        Raise(launcher, "WndProc", hotKey)
        Assert.All(Tiles(launcher), Sub(t) Assert.True(t.Visible))
    End Sub

    <Fact>
    Sub TheRegisteredCtrlAltKeyReachesTheLauncher()
        Dim launcher = Start()
        ' A real Ctrl+Alt+A is sent through the desktop by an external key tool. The tile hides
        ' only if the launcher receives that key combination, after a one-second wait for it to
        ' arrive.
        Process.Start("xdotool", "key ctrl+alt+a").WaitForExit()
        Wait(1000)
        Assert.False(Tiles(launcher)(0).Visible)
    End Sub

    <Fact>
    Sub OptionsAreSavedAndHideTheGroupWindowAtTheNextStart()
        Dim launcher = Start()
        Answer(Sub() Tiles(launcher)(0).tsmiOption.PerformClick(),
               Sub(dlg As Form)
                   Dim opt = CType(dlg, frmOption)
                   ' The checkbox is ticked and the second hot-key entry is chosen before OK.
                   opt.ckbxGroupDlgNotShowFirst.Checked = True
                   opt.cmbxHotKey.SelectedIndex = 1 ' B
                   Click(opt, "OK")
               End Sub)
        ' Reload reads the settings back from disk, so the assertions check saved values rather
        ' than the ones in memory.
        MySettings.Default.Reload()
        Assert.True(MySettings.Default.GroupDlgNotShowFirst)
        ' The hot key is stored as the character code of its letter.
        Assert.Equal(Asc("B"), MySettings.Default.HotKey)

        launcher = Start(False)
        ' With the option saved, the next start keeps the group window hidden.
        Assert.False(GroupWindow(launcher).Visible)
    End Sub

    <Fact>
    Sub ExitSavesTilesAndTheGroupWindowPlaceAndTab()
        Dim launcher = Start()
        Dim groups = GroupWindow(launcher)
        ' The added group becomes tab 1. The window bounds and the tile position are changed
        ' before Exit from the tile menu disposes the launcher.
        groups.tsmiGroupAdd.PerformClick()
        groups.Bounds = New Rectangle(100, 120, 300, 90)
        Tiles(launcher)(0).Location = New Point(40, 50)
        Tiles(launcher)(0).tsmiEndToyLauncher.PerformClick()
        Assert.True(launcher.IsDisposed)

        launcher = Start(False)
        groups = GroupWindow(launcher)
        ' The next start restores the window bounds, reselects tab 1 and places that group's
        ' single tile at (40,50).
        Assert.Equal(New Rectangle(100, 120, 300, 90), groups.Bounds)
        Assert.Equal(1, groups.tcGroup.SelectedIndex)
        Assert.Equal(New Point(40, 50), Tiles(launcher).Single().Location)
    End Sub
End Class
