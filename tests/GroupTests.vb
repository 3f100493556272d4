Imports System.Xml

Public Class GroupTests
    Private Shared Function GroupName(launcher As frmToyLauncher) As String
        ' The first tile's Icon element sits inside its Group element, so this returns the name of
        ' the group being shown.
        Return CType(Tiles(launcher)(0).thisXmlElm.ParentNode, XmlElement).GetAttribute("Name")
    End Function

    <Fact>
    Sub GroupWindowIsHiddenAndShownFromTheMenuCtrlQAndItsOwnHide()
        Dim launcher = Start()
        Dim groups = GroupWindow(launcher)
        ' After a fresh start the group window is visible, so the menu item hides it, Ctrl+Q on a
        ' tile shows it again, and its own Hide item hides it.
        Tiles(launcher)(0).tsmiGroup.PerformClick()
        Assert.False(groups.Visible)
        Press(Tiles(launcher)(0), Keys.Control Or Keys.Q)
        Assert.True(groups.Visible)
        groups.tsmiGroupHide.PerformClick()
        Assert.False(groups.Visible)
    End Sub

    <Fact>
    Sub AddStopsAtTheStandardLimitWithAWarning()
        Dim launcher = Start()
        Dim groups = GroupWindow(launcher)
        ' A fresh start has one group, so this loop adds groups 2 through the limit. Each add
        ' selects the new tab, and the single tile shown belongs to the new Group element.
        For i = 2 To AppConstClass.STANDARD_GROUP_LIMIT
            groups.tsmiGroupAdd.PerformClick()
            Assert.Equal(i - 1, groups.tcGroup.SelectedIndex)
            Assert.Equal(CType(groups.tcGroup.SelectedTab.Tag, XmlElement), Tiles(launcher).Single().thisXmlElm.ParentNode)
        Next
        ' One more add shows only a warning and creates neither a tab nor a Group element.
        Assert.Equal({"警告"}, Answer(Sub() groups.tsmiGroupAdd.PerformClick(), "OK"))
        Assert.Equal(AppConstClass.STANDARD_GROUP_LIMIT, groups.tcGroup.TabCount)
        Assert.Equal(AppConstClass.STANDARD_GROUP_LIMIT, launcher.xmlDocLauncher.DocumentElement.ChildNodes.Count)
    End Sub

    <Fact>
    Sub OnlyTheFirstFourSavedGroupsGetTabsAtStandardAndTheLastTabIsKept()
        ' Starting and closing once creates the app folder. Launcher.xml is then replaced by five
        ' groups with one icon each, and Start(False) keeps that file.
        Start().Close()
        Dim icon = "<Icon GUID=""g"" ProgramPath="""" BGImagePath="""" Left=""0"" Top=""0"" />"
        IO.File.WriteAllText(LauncherFile(), "<DOC>" & String.Concat(Enumerable.Range(1, 5).Select(Function(i) "<Group Name=""G" & i & """>" & icon & "</Group>")) & "</DOC>")
        Dim launcher = Start(False)
        Dim groups = GroupWindow(launcher)
        ' At Standard, only STANDARD_GROUP_LIMIT tabs are made from the five saved groups.
        Assert.Equal(AppConstClass.STANDARD_GROUP_LIMIT, groups.tcGroup.TabCount)
        For i = 1 To 3
            Answer(Sub() groups.tsmiGroupDelete.PerformClick(), "OK")
        Next
        ' Three confirmed deletions bring the count down to one tab. The next deletion is still
        ' confirmed, but then refused with a warning.
        Assert.Equal({"グループ削除", "警告"}, Answer(Sub() groups.tsmiGroupDelete.PerformClick(), "OK", "OK"))
        Assert.Equal(1, groups.tcGroup.TabCount)
    End Sub

    <Fact>
    Sub DeleteAsksFirstAndRefusesTheLastGroup()
        Dim launcher = Start()
        Dim groups = GroupWindow(launcher)
        groups.tsmiGroupAdd.PerformClick()
        ' Cancel on the delete confirmation keeps both tabs.
        Assert.Equal({"グループ削除"}, Answer(Sub() groups.tsmiGroupDelete.PerformClick(), "Cancel"))
        Assert.Equal(2, groups.tcGroup.TabCount)

        Answer(Sub() groups.tsmiGroupDelete.PerformClick(), "OK")
        Assert.Equal(1, groups.tcGroup.TabCount)
        Assert.Equal(1, launcher.xmlDocLauncher.DocumentElement.ChildNodes.Count)
        ' Once the group is deleted, the tile shown belongs to the remaining first Group element.
        Assert.Equal(launcher.xmlDocLauncher.DocumentElement.FirstChild, Tiles(launcher).Single().thisXmlElm.ParentNode)

        ' For the last group the confirmation still appears, but a warning follows and nothing is
        ' removed.
        Assert.Equal({"グループ削除", "警告"}, Answer(Sub() groups.tsmiGroupDelete.PerformClick(), "OK", "OK"))
        Assert.Equal(1, groups.tcGroup.TabCount)
        Assert.Equal(1, launcher.xmlDocLauncher.DocumentElement.ChildNodes.Count)
    End Sub

    <Fact>
    Sub RenameRefusesABlankName()
        Dim launcher = Start()
        Dim groups = GroupWindow(launcher)
        ' A rename through the input box changes both the tab text and the Name attribute of the
        ' Group element.
        Answer(Sub() groups.tsmiGroupRename.PerformClick(), Typed("おもちゃ"))
        Assert.Equal("おもちゃ", groups.tcGroup.SelectedTab.Text)
        Assert.Equal("おもちゃ", GroupName(launcher))

        ' A whitespace-only name from the menu leaves the tab text as it was.
        Answer(Sub() groups.tsmiGroupRename.PerformClick(), Typed("   "))
        Assert.Equal("おもちゃ", groups.tcGroup.SelectedTab.Text)
        ' The flag starts True, so the assertion proves that GroupRename returned False after
        ' showing the エラー box.
        Dim refused As Boolean = True
        Assert.Equal({"エラー"}, Answer(Sub() refused = launcher.GroupRename(" "), "OK"))
        Assert.False(refused)
        Assert.Equal("おもちゃ", GroupName(launcher))
    End Sub

    <Fact>
    Sub TabsAndCtrlArrowsSwitchTheShownGroup()
        Dim launcher = Start()
        Dim groups = GroupWindow(launcher)
        ' Three adds give four tabs, and selecting the first puts the tile of group 0 on screen.
        For i = 1 To 3
            groups.tsmiGroupAdd.PerformClick()
        Next
        groups.tcGroup.SelectedIndex = 0
        Assert.Same(groups.tcGroup.TabPages(0).Tag, Tiles(launcher)(0).thisXmlElm.ParentNode)
        ' Each pair is an arrow key pressed with Ctrl and the tab index expected afterwards. Right
        ' and Down step forward, Left and Up step back, and both ends wrap: Left from 0 gives 3,
        ' and Right from 3 gives 0.
        Dim steps As New List(Of Tuple(Of Keys, Integer)) From {
            Tuple.Create(Keys.Right, 1), Tuple.Create(Keys.Left, 0), Tuple.Create(Keys.Left, 3),
            Tuple.Create(Keys.Right, 0), Tuple.Create(Keys.Down, 1), Tuple.Create(Keys.Up, 0)}
        For Each s In steps
            Press(Tiles(launcher)(0), Keys.Control Or s.Item1)
            Assert.Equal(s.Item2, groups.tcGroup.SelectedIndex)
            ' Each tab's Tag holds its Group element, and the single tile shown must belong to the
            ' selected tab's group.
            Assert.Same(groups.tcGroup.TabPages(s.Item2).Tag, Tiles(launcher).Single().thisXmlElm.ParentNode)
        Next
    End Sub

    <Fact>
    Sub ExportAndImportAreDisabledAtStandard()
        Dim launcher = Start()
        Dim groups = GroupWindow(launcher)
        ' A right press and release on the tab strip opens the cmsGroup context menu.
        Mouse(groups.tcGroup, "OnMouseDown", MouseButtons.Right, 5, 5)
        Mouse(groups.tcGroup, "OnMouseUp", MouseButtons.Right, 5, 5)
        Assert.True(groups.cmsGroup.Visible)
        Assert.False(groups.tsmiGroupExport.Enabled)
        Assert.False(groups.tsmiGroupImport.Enabled)
        ' The menu is closed so it does not stay open for the next test.
        groups.cmsGroup.Close()
    End Sub

    ''' <summary>A reply for the save and open dialogs: types the full file name, then clicks Save or Open.</summary>
    Private Shared Function Chosen(file As String, button As String) As Action(Of Form)
        Return Sub(dlg)
                   ' The file-name box is found as the only ComboBox with DropDown style, and
                   ' typing a full path there avoids browsing folders.
                   dlg.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   Click(dlg, button)
               End Sub
    End Function

    <Fact>
    Sub ExportAndImportAToyFileBehindTheProfessionalGrade()
        Dim launcher = Start()
        ' Setting Grade directly skips the password upgrade and enables the Professional-only
        ' items.
        launcher.Grade = AppConstClass.GRADE_PROFESSIONAL
        Dim groups = GroupWindow(launcher)
        Mouse(groups.tcGroup, "OnMouseDown", MouseButtons.Right, 5, 5)
        Mouse(groups.tcGroup, "OnMouseUp", MouseButtons.Right, 5, 5)
        Assert.True(groups.tsmiGroupExport.Enabled)
        Assert.True(groups.tsmiGroupImport.Enabled)
        groups.cmsGroup.Close()

        ' A folder with a fresh GUID name keeps exported files apart between runs, and the test
        ' deletes it at the end.
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        Dim exported = IO.Path.Combine(folder, "group.toy")
        ' Export opens the save dialog and then an information box, and Last() takes that box's
        ' title.
        Assert.Equal("情報", Answer(Sub() groups.tsmiGroupExport.PerformClick(), Chosen(exported, "Save"), "OK").Last())
        Dim doc As New XmlDocument
        doc.Load(exported)
        Dim group = CType(doc.DocumentElement.SelectSingleNode("Group"), XmlElement)
        ' The export holds exactly one Group element, with the shown group's name and the tile's
        ' GUID on its first Icon.
        Assert.Equal(1, doc.DocumentElement.ChildNodes.Count)
        Assert.Equal(GroupName(launcher), group.GetAttribute("Name"))
        Assert.Equal(Tiles(launcher)(0).thisXmlElm.GetAttribute("GUID"), CType(group.FirstChild, XmlElement).GetAttribute("GUID"))

        group.SetAttribute("Name", "Imported")
        ' The copy is renamed and pointed at a program that does not exist, to check how import
        ' treats it.
        CType(group.FirstChild, XmlElement).SetAttribute("ProgramPath", IO.Path.Combine(folder, "missing.exe"))
        Dim imported = IO.Path.Combine(folder, "imported.toy")
        doc.Save(imported)
        Answer(Sub() groups.tsmiGroupImport.PerformClick(), Chosen(imported, "Open"))
        ' The imported group is appended as the second tab, under the name stored in the file.
        Assert.Equal("Imported", groups.tcGroup.TabPages(1).Text)
        Dim tile = CType(launcher.xmlDocLauncher.DocumentElement.ChildNodes(1).FirstChild, XmlElement)
        ' A ProgramPath that points at a missing file is stored as empty on import.
        Assert.Equal("", tile.GetAttribute("ProgramPath"))

        Dim broken = IO.Path.Combine(folder, "broken.toy")
        IO.File.WriteAllText(broken, "not xml")
        ' A file that is not XML gives an エラー box and adds no tab.
        Assert.Equal("エラー", Answer(Sub() groups.tsmiGroupImport.PerformClick(), Chosen(broken, "Open"), "OK").Last())
        Assert.Equal(2, groups.tcGroup.TabCount)
        IO.Directory.Delete(folder, True)
    End Sub
End Class
