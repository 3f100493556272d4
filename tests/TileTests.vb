Imports System.Drawing.Imaging
Imports System.IO
Imports System.Xml

Public Class TileTests
    Private Shared Function NewFile(name As String, Optional text As String = "") As String
        ' Writes to a fixed name in the temp folder and overwrites any file left from an earlier
        ' run.
        Dim file = Path.Combine(Path.GetTempPath(), name)
        IO.File.WriteAllText(file, text)
        Return file
    End Function

    Private Shared Function NewImage(name As String) As String
        Dim file = Path.Combine(Path.GetTempPath(), name)
        ' An 8x8 GIF is enough for a drop to be accepted as an image.
        Using bmp As New Bitmap(8, 8)
            bmp.Save(file, ImageFormat.Gif)
        End Using
        Return file
    End Function

    ''' <summary>Starts with the first tile and one added to its right.</summary>
    Private Shared Function TwoTiles() As frmToyLauncher
        Dim launcher = Start()
        ' Alt+D adds a second tile directly to the right of the first.
        Press(Tiles(launcher)(0), Keys.Alt Or Keys.D)
        Return launcher
    End Function

    <Fact>
    Sub AltLettersAddATileBesideInEightDirectionsWithTheSameBackground()
        Dim launcher = Start()
        Dim first = Tiles(launcher)(0)
        ' A Ctrl drop (Copy) sets the background before any tile is added, so each new tile can be
        ' checked to inherit it.
        Drop(first, DragDropEffects.Copy, NewImage("tile-bg.gif"))
        ' Each Alt letter maps to an offset in tile units, and the eight letters ring D: E up, R
        ' up-right, D right, C down-right, X down, Z down-left, S left, W up-left.
        Dim offsets As New Dictionary(Of Keys, Point) From {
            {Keys.E, New Point(0, -1)}, {Keys.R, New Point(1, -1)}, {Keys.D, New Point(1, 0)}, {Keys.C, New Point(1, 1)},
            {Keys.X, New Point(0, 1)}, {Keys.Z, New Point(-1, 1)}, {Keys.S, New Point(-1, 0)}, {Keys.W, New Point(-1, -1)}}
        For Each pair In offsets
            Press(first, Keys.Alt Or pair.Key)
            Dim added = Tiles(launcher).Last()
            ' For a tile at (L,T) with width W and height H, Alt+C adds one at (L+W, T+H).
            Assert.Equal(New Point(first.Left + pair.Value.X * first.Width, first.Top + pair.Value.Y * first.Height), added.Location)
            Assert.Equal(first.BGImagePath, added.thisXmlElm.GetAttribute("BGImagePath"))
            Assert.NotNull(added.pbxIcon.Image)
        Next
        ' The menu item adds a tenth tile, and both the tile list and the Group element then hold
        ' ten entries.
        first.tsmiNewIconR.PerformClick()
        Assert.Equal(10, Tiles(launcher).Count)
        Assert.Equal(10, first.thisXmlElm.ParentNode.ChildNodes.Count)
    End Sub

    <Fact>
    Sub LeftDragMovesTheWholeClusterAndAltArrowMovesOneTile()
        Dim launcher = TwoTiles()
        Dim first = Tiles(launcher)(0)
        Dim second = Tiles(launcher)(1)
        Dim before = {first.Location, second.Location}
        Mouse(first.pbxIcon, "OnMouseDown", MouseButtons.Left, 10, 10)
        ' A press at (10,10) and a move to (30,25) shift by (20,15). The neighbour attached at the
        ' right moves by the same amount, so the whole cluster drags together.
        Mouse(first.pbxIcon, "OnMouseMove", MouseButtons.Left, 30, 25)
        Assert.Equal(before(0) + New Size(20, 15), first.Location)
        Assert.Equal(before(1) + New Size(20, 15), second.Location)

        ' Alt+Down moves only the second tile, by its own height, and the first stays put.
        Press(second, Keys.Alt Or Keys.Down)
        Assert.Equal(before(1) + New Size(20, 15 + second.Height), second.Location)
        Assert.Equal(before(0) + New Size(20, 15), first.Location)
    End Sub

    <Fact>
    Sub CtrlPressSticksANearTileEdgeToEdge()
        Dim launcher = TwoTiles()
        Dim first = Tiles(launcher)(0)
        Dim second = Tiles(launcher)(1)
        ' The second tile is 12 px right of the first's edge and 7 px lower, and a plain left
        ' press leaves it there.
        second.Location = New Point(first.Right + 12, first.Top + 7)
        Mouse(first.pbxIcon, "OnMouseDown", MouseButtons.Left, 5, 5)
        Assert.Equal(New Point(first.Right + 12, first.Top + 7), second.Location)

        ' Ctrl is held first. A left press then snaps the near tile flush to the first one's right
        ' edge and top, closing both gaps.
        Press(first, Keys.ControlKey Or Keys.Control)
        Mouse(first.pbxIcon, "OnMouseDown", MouseButtons.Left, 5, 5)
        Assert.Equal(New Point(first.Right, first.Top), second.Location)
    End Sub

    <Fact>
    Sub SwapExchangesPlacesWithTheNeighbourOnly()
        Dim launcher = TwoTiles()
        Dim first = Tiles(launcher)(0)
        Dim second = Tiles(launcher)(1)
        Dim places = {first.Location, second.Location}
        ' The first tile has no neighbour on its left, so SwapL leaves it in place.
        first.tsmiSwapL.PerformClick()
        Assert.Equal(places(0), first.Location)
        ' SwapR exchanges places with the right neighbour, so the two locations trade.
        first.tsmiSwapR.PerformClick()
        Assert.Equal(places(1), first.Location)
        Assert.Equal(places(0), second.Location)
    End Sub

    <Fact>
    Sub DroppedProgramIsLaunchedByDoubleClickAndADroppedFolderIsRefused()
        Dim launcher = Start()
        Dim tile = Tiles(launcher)(0)
        Dim ran = Path.Combine(Path.GetTempPath(), "tile-ran.txt")
        File.Delete(ran)
        ' The script writes a marker file when run, and chmod makes it executable, so the test
        ' needs a Unix-like host.
        Dim script = NewFile("tile-program.sh", "#!/bin/sh" & vbLf & "echo ran > '" & ran & "'" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        ' Dropping a folder shows an エラー box and leaves ProgramPath empty.
        Assert.Equal({"エラー"}, Answer(Sub() Drop(tile, DragDropEffects.Move, Path.GetTempPath()), "OK"))
        Assert.Equal("", tile.ProgramPath)
        ' A plain drop (Move, no Ctrl) sets the program path on both the tile and its Icon
        ' element.
        Drop(tile, DragDropEffects.Move, script)
        Assert.Equal(script, tile.ProgramPath)
        Assert.Equal(script, tile.thisXmlElm.GetAttribute("ProgramPath"))

        Raise(tile.pbxIcon, "OnDoubleClick", EventArgs.Empty)
        ' The program runs in its own process, so the test polls up to 50 times at 100 ms
        ' intervals for the marker file.
        For i = 1 To 50
            If File.Exists(ran) Then Exit For
            Wait(100)
        Next
        Assert.True(File.Exists(ran))
    End Sub

    <Fact>
    Sub EmptyOrMissingProgramShowsTheErrorBox()
        Dim launcher = Start()
        Dim tile = Tiles(launcher)(0)
        ' Double-clicking a tile with no program shows the execution error box.
        Assert.Equal({"プログラム実行エラー"}, Answer(Sub() Raise(tile.pbxIcon, "OnDoubleClick", EventArgs.Empty), "OK"))
        Drop(tile, DragDropEffects.Move, NewFile("tile-gone.sh"))
        ' A program deleted after it was dropped gives the same error box.
        File.Delete(tile.ProgramPath)
        Assert.Equal({"プログラム実行エラー"}, Answer(Sub() Raise(tile.pbxIcon, "OnDoubleClick", EventArgs.Empty), "OK"))
    End Sub

    <Fact>
    Sub CtrlDroppedImageBecomesTheBackgroundAndCanBeGivenToAll()
        Dim launcher = TwoTiles()
        Dim first = Tiles(launcher)(0)
        Dim image = NewImage("tile-bg2.gif")
        ' A Ctrl drop of an image sets the picture and stores its path in BGImagePath.
        Drop(first, DragDropEffects.Copy, image)
        Assert.NotNull(first.pbxIcon.Image)
        Assert.Equal(image, first.thisXmlElm.GetAttribute("BGImagePath"))

        ' A Ctrl drop of a text file shows an エラー box and keeps the earlier background.
        Assert.Equal({"エラー"}, Answer(Sub() Drop(first, DragDropEffects.Copy, NewFile("tile-text.txt", "text")), "OK"))
        Assert.Equal(image, first.BGImagePath)

        ' The menu item gives the second tile the same path and the very same Image object, as
        ' Assert.Same checks.
        first.tsmiSameBGIAll.PerformClick()
        Dim second = Tiles(launcher)(1)
        Assert.Equal(image, second.thisXmlElm.GetAttribute("BGImagePath"))
        Assert.Same(first.pbxIcon.Image, second.pbxIcon.Image)
    End Sub

    <Fact>
    Sub DeleteIsOfferedOnlyWhileTheGroupHasAnotherTile()
        Dim launcher = Start()
        Dim first = Tiles(launcher)(0)
        ' With only one tile in the group, the Delete item in the context menu is disabled.
        Mouse(first.pbxIcon, "OnMouseDown", MouseButtons.Right, 5, 5)
        Mouse(first.pbxIcon, "OnMouseUp", MouseButtons.Right, 5, 5)
        Assert.True(first.cmsIcon.Visible)
        Assert.False(first.tsmiDeleteIcon.Enabled)
        first.cmsIcon.Close()

        ' Once a second tile is added, Delete becomes enabled.
        Press(first, Keys.Alt Or Keys.D)
        Mouse(first.pbxIcon, "OnMouseDown", MouseButtons.Right, 5, 5)
        Mouse(first.pbxIcon, "OnMouseUp", MouseButtons.Right, 5, 5)
        Assert.True(first.tsmiDeleteIcon.Enabled)
        first.cmsIcon.Close()

        Dim second = Tiles(launcher)(1)
        ' Deleting the second tile disposes it and removes its Icon element, and the first tile
        ' stays.
        second.tsmiDeleteIcon.PerformClick()
        Assert.Same(first, Tiles(launcher).Single())
        Assert.True(second.IsDisposed)
        Assert.Equal(1, first.thisXmlElm.ParentNode.ChildNodes.Count)
    End Sub

    <Fact>
    Sub SampleImagesWindowListsTheGifsOfTheImgFolder()
        Dim launcher = Start()
        Dim img = Path.Combine(AppPath(), "Img")
        ' The Img folder gets one GIF at the top level and one in a subfolder, so listing must
        ' search subfolders.
        Directory.CreateDirectory(Path.Combine(img, "sub"))
        Using bmp As New Bitmap(8, 8)
            bmp.Save(Path.Combine(img, "one.gif"), ImageFormat.Gif)
            bmp.Save(Path.Combine(img, "sub", "two.gif"), ImageFormat.Gif)
        End Using
        Tiles(launcher)(0).tsmiSampleImage.PerformClick()
        Dim selecter = launcher.OwnedForms.OfType(Of frmBGISelecter)().Single()
        ' List order is not fixed, so the items are sorted by name, and the second column holds
        ' the full path.
        Dim items = selecter.lvBGI.Items.Cast(Of ListViewItem)().OrderBy(Function(i) i.Text).ToList()
        Assert.Equal({"one.gif", "two.gif"}, items.Select(Function(i) i.Text))
        Assert.Equal(Path.Combine(img, "sub", "two.gif"), items(1).SubItems(1).Text)

        ' After the window is closed, the menu opens it again as a single visible owned window.
        selecter.Close()
        Tiles(launcher)(0).tsmiSampleImage.PerformClick()
        Assert.True(launcher.OwnedForms.OfType(Of frmBGISelecter)().Single().Visible)
    End Sub

    <Fact>
    Sub CtrlSSavesPositionsAndReloadReturnsToThem()
        Dim launcher = Start()
        Dim tile = Tiles(launcher)(0)
        tile.Location = New Point(70, 80)
        ' Ctrl+S writes the current position to the Left and Top attributes of the Icon element in
        ' Launcher.xml.
        Press(tile, Keys.Control Or Keys.S)
        Dim doc As New XmlDocument
        doc.Load(LauncherFile())
        Dim saved = CType(doc.GetElementsByTagName("Icon")(0), XmlElement)
        Assert.Equal("70", saved.GetAttribute("Left"))
        Assert.Equal("80", saved.GetAttribute("Top"))

        tile.Location = New Point(300, 300)
        Dim groups = GroupWindow(launcher)
        ' Reload first asks a question (質問). OK rebuilds the tiles from the saved file, so the old
        ' tile is disposed and the new one stands at (70,80).
        Assert.Equal({"質問"}, Answer(Sub() groups.tsmiReLoad.PerformClick(), "OK"))
        Assert.Equal(New Point(70, 80), Tiles(launcher).Single().Location)
        Assert.True(tile.IsDisposed)
    End Sub
End Class
