Imports System.IO

Public Class GameTests
    ''' <summary>
    ''' Builds three tiles: Alt+D adds one to the right of the first and Alt+X adds one below it, so
    ''' every game test has several tiles to scatter.
    ''' </summary>
    Private Shared Function ThreeTiles() As frmToyLauncher
        Dim launcher = Start()
        Press(Tiles(launcher)(0), Keys.Alt Or Keys.D)
        Press(Tiles(launcher)(0), Keys.Alt Or Keys.X)
        Return launcher
    End Function

    Private Shared Function PlayFromTheMenu() As frmToyLauncher
        Dim launcher = ThreeTiles()
        ' The menu item opens one explanation dialog titled ミニゲーム, and answering it with OK starts
        ' the game.
        Assert.Equal({"ミニゲーム"}, Answer(Sub() Tiles(launcher)(0).tsmiGame.PerformClick(), "OK"))
        Return launcher
    End Function

    <Fact>
    Sub GameScattersTheTilesAndTheHotKeyPutsThemBack()
        Dim launcher = ThreeTiles()
        ' Cancel on the explanation dialog must leave GamePlaying false, so only OK starts a game.
        Answer(Sub() Tiles(launcher)(0).tsmiGame.PerformClick(), "Cancel")
        Assert.False(launcher.GamePlaying)

        ' The places from before the game are the reference for both ReservedLocation and the
        ' final restore.
        Dim places = Tiles(launcher).Select(Function(t) t.Location).ToList()
        Answer(Sub() Tiles(launcher)(0).tsmiGame.PerformClick(), "OK")
        Assert.True(launcher.GamePlaying)
        Assert.False(GroupWindow(launcher).Visible)
        ' While a game runs, the group window is hidden and the launcher owns exactly one frmGame
        ' window.
        Assert.Single(launcher.OwnedForms.OfType(Of frmGame)())
        For Each tile In Tiles(launcher)
            Assert.InRange(tile.GameMotionKind, 0, 3)
            ' Motion kind 3 needs three hits and kinds 0 to 2 need one each.
            Assert.Equal(If(tile.GameMotionKind = 3, 3, 1), tile.GameHitCount)
        Next
        Assert.Equal(places, Tiles(launcher).Select(Function(t) t.ReservedLocation))
        Dim saved = File.ReadAllText(LauncherFile())
        ' Moving a tile to (5,5) mid-game must not reach the file: SaveIcons still returns True,
        ' but Launcher.xml keeps the text it had before.
        Tiles(launcher)(0).Location = New Point(5, 5)
        Assert.True(launcher.SaveIcons())
        Assert.Equal(saved, File.ReadAllText(LauncherFile()))

        ' The hot-key message ends the game and puts each tile back at its place from before the
        ' game, visible again.
        Raise(launcher, "WndProc", Message.Create(launcher.Handle, &H312, IntPtr.Zero, IntPtr.Zero))
        Assert.False(launcher.GamePlaying)
        Assert.Equal(places, Tiles(launcher).Select(Function(t) t.Location))
        Assert.All(Tiles(launcher), Sub(t) Assert.True(t.Visible))
    End Sub

    <Fact>
    Sub ABeetleTakesThreeHitsOthersOneAndAllHitCompletesTheGame()
        Dim launcher = PlayFromTheMenu()
        Dim beetle = Tiles(launcher)(0)
        Dim mosquito = Tiles(launcher)(1)
        Dim caterpillar = Tiles(launcher)(2)
        For Each tile In Tiles(launcher)
            ' The random assignment is overwritten so the hit counts are known: the beetle is kind
            ' 3 with 3 hits, and the other tiles are kind 0 with 1 hit.
            tile.GameMotionKind = If(tile Is beetle, 3, 0)
            tile.GameHitCount = If(tile Is beetle, 3, 1)
        Next
        For i = 1 To 3
            Assert.False(beetle.GameDead)
            ' The first two left presses leave the beetle alive, and only the third kills it.
            Mouse(beetle.pbxIcon, "OnMouseDown", MouseButtons.Left, 5, 5)
        Next
        Assert.True(beetle.GameDead)
        Mouse(mosquito.pbxIcon, "OnMouseDown", MouseButtons.Left, 5, 5)
        Assert.True(mosquito.GameDead)
        ' A right press does not count as a hit.
        Mouse(caterpillar.pbxIcon, "OnMouseDown", MouseButtons.Right, 5, 5)
        Assert.False(caterpillar.GameDead)

        ' One tick with a tile still alive keeps the game running and parks the dead beetle at its
        ' reserved place.
        Raise(launcher, "Timer1_Tick", launcher.Timer1, EventArgs.Empty)
        Assert.Equal(beetle.ReservedLocation, beetle.Location)
        Assert.True(launcher.GamePlaying)
        Mouse(caterpillar.pbxIcon, "OnMouseDown", MouseButtons.Left, 5, 5)
        ' Once every tile is dead, the next tick shows the completion box titled ゲーム, ends the
        ' game and stops Timer1.
        Assert.Equal({"ゲーム"}, Answer(Sub() Raise(launcher, "Timer1_Tick", launcher.Timer1, EventArgs.Empty), "OK"))
        Assert.False(launcher.GamePlaying)
        Assert.False(launcher.Timer1.Enabled)
    End Sub

    <Fact>
    Sub GameWindowCountsSecondsFromStartUntilStop()
        Dim launcher = PlayFromTheMenu()
        Dim game = launcher.OwnedForms.OfType(Of frmGame)().Single()
        ' The label shows whole seconds. It reads 0 before Start, 1 after 1.3 s of ticking, and it
        ' stays at 1 for 1.3 s after Stop.
        Assert.Equal("0", game.lblElapse.Text)
        game.btnStart.PerformClick()
        Wait(1300)
        Assert.Equal("1", game.lblElapse.Text)
        game.btnStop.PerformClick()
        Wait(1300)
        Assert.Equal("1", game.lblElapse.Text)
    End Sub
End Class
