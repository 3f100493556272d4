' Shows the parent launcher's groups as tabs of a tab control and passes the user's group actions
' from a right-click menu to that parent form. The parent is the form's Owner, and it holds the
' XML document, the grade and each group operation. Each tab's Tag keeps its group's XmlElement,
' so selecting a tab tells the parent which group is current. The tabs are kept in step with the
' parent by hand: they are added, removed or renamed here only after the parent's call has
' succeeded.
Imports System.Xml

Public Class frmGroupSelect
    Private m_frmToyLauncher As frmToyLauncher
    Private m_bIsMouseDownRight As Boolean = False

    Private Sub frmGroupSelect_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The form must be shown with its Owner set to the launcher; every handler reads this
        ' field.
        m_frmToyLauncher = Me.Owner

        Dim xmlGroup As XmlElement = m_frmToyLauncher.xmlDocLauncher.DocumentElement

        ' The count goes up before each tab is added, so a standard grade stops with exactly
        ' STANDARD_GROUP_LIMIT tabs; with a limit of 3 and five groups, tabs 1 to 3 are made and
        ' the loop ends.
        Dim nIx As Integer = 0
        For Each xmlElm As XmlElement In xmlGroup.ChildNodes

            nIx = nIx + 1
            NewTab(xmlElm)

            If m_frmToyLauncher.Grade = AppConstClass.GRADE_STANDARD Then
                If (nIx = AppConstClass.STANDARD_GROUP_LIMIT) Then
                    Exit For
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The press is recorded so that the menu opens only when the right button went down and came
    ''' up on the tab control.
    ''' </summary>
    Private Sub tcGroup_MouseDown(sender As Object, e As MouseEventArgs) Handles tcGroup.MouseDown
        If (e.Button And MouseButtons.Right) = MouseButtons.Right Then
            m_bIsMouseDownRight = True
        Else
            m_bIsMouseDownRight = False
        End If
    End Sub
    Private Sub tcGroup_MouseUp(sender As Object, e As MouseEventArgs) Handles tcGroup.MouseUp
        If (m_bIsMouseDownRight = False) Then
            Exit Sub
        End If
        ' The flag is cleared before anything else, so the next release cannot reuse this press.
        m_bIsMouseDownRight = False
        If (e.Button And MouseButtons.Right) = MouseButtons.Right Then
            If (m_frmToyLauncher.Grade = AppConstClass.GRADE_STANDARD) Then
                'このグレードでは無効
                tsmiGroupExport.Enabled = False
                tsmiGroupImport.Enabled = False
            Else
                tsmiGroupExport.Enabled = True
                tsmiGroupImport.Enabled = True
            End If

            cmsGroup.Show(tcGroup, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub tcGroup_Selected(sender As Object, e As TabControlEventArgs) Handles tcGroup.Selected
        ' The Tag was set by NewTab, so it is always the group's XmlElement.
        Dim xmlElm As XmlElement = tcGroup.SelectedTab.Tag
        m_frmToyLauncher.GroupChange(xmlElm)
    End Sub

    ''' <summary>
    ''' タブページをタブコントロールに追加し、選択
    ''' </summary>
    ''' <returns>新規タブページ</returns>
    Private Function NewTab(ByVal xmlElm As XmlElement) As TabPage
        Dim tp As New TabPage(xmlElm.GetAttribute("Name"))
        tp.Tag = xmlElm
        tcGroup.TabPages.Add(tp)
        ' Selecting the new tab raises Selected when the index changes, so each added group also
        ' becomes the parent's current group.
        tcGroup.SelectedIndex = tcGroup.TabPages.Count - 1

        Return tp
    End Function

    Private Sub tsmiGroupHide_Click(sender As System.Object, e As System.EventArgs) Handles tsmiGroupHide.Click
        m_frmToyLauncher.VisibleGroupSelect()
    End Sub


    Private Sub tsmiGroupAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiGroupAdd.Click
        If (m_frmToyLauncher.Grade = AppConstClass.GRADE_STANDARD) Then

            ' Only the standard grade has a cap; the tab count stands for the group count.
            If (tcGroup.TabCount >= AppConstClass.STANDARD_GROUP_LIMIT) Then

                MsgBox("このグレードで利用できるグループ数は" & AppConstClass.STANDARD_GROUP_LIMIT & "です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "警告")
                Exit Sub
            End If

        End If

        Dim sNewGroup = AppConstClass.NEW_GROUP_NAME
        ' The parent creates the XML group first; the tab is made only from the element it
        ' returns.
        Dim xmlElm As XmlElement = m_frmToyLauncher.GroupAdd(sNewGroup)
        Dim tp As TabPage = NewTab(xmlElm)

        tcGroup.Focus()
        tp.Select()
    End Sub

    Private Sub tsmiGroupDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiGroupDelete.Click
        If MsgBox(tcGroup.SelectedTab.Text & vbCrLf & "削除しますがよろしいですか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "グループ削除") = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ' The tab stays if the parent refuses the delete.
        If Not m_frmToyLauncher.DeleteGroup() Then
            Exit Sub
        End If
        ' The tab control takes the focus first: Mono fails to remove a selected page that holds it.
        tcGroup.Focus()
        tcGroup.TabPages.Remove(tcGroup.SelectedTab)

        ' After the removal, the first tab is selected.
        tcGroup.TabPages(0).Select()
    End Sub

    Private Sub tsmiGroupRename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiGroupRename.Click
        Dim sGroupName As String
        sGroupName = InputBox(tcGroup.SelectedTab.Text, "グループ名の変更", tcGroup.SelectedTab.Text)
        ' InputBox returns an empty string on cancel, so this check handles both a cancel and a
        ' blank name.
        If (sGroupName.Trim.Length() = 0) Then
            Exit Sub
        End If

        'リネーム
        If (m_frmToyLauncher.GroupRename(sGroupName) = False) Then
            Exit Sub
        End If
        ' The tab text changes only after the parent accepts the new name.
        tcGroup.SelectedTab.Text = sGroupName
    End Sub

    Private Sub tsmiGroupExport_Click(sender As System.Object, e As System.EventArgs) Handles tsmiGroupExport.Click
        Dim sfdlg As SaveFileDialog = New SaveFileDialog()

        ' With DefaultExt set, a name typed without an extension gets ".toy".
        sfdlg.FileName = tcGroup.SelectedTab.Text & ".toy"
        sfdlg.Filter = "toyファイル(*.toy)|*.toy|すべてのファイル(*.*)|*.*"
        sfdlg.FilterIndex = 1
        sfdlg.Title = tcGroup.SelectedTab.Text & " グループをエクスポートします"
        sfdlg.RestoreDirectory = True
        sfdlg.OverwritePrompt = True
        sfdlg.CheckPathExists = True

        sfdlg.DefaultExt = "toy"

        If (sfdlg.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim sFileName As String = sfdlg.FileName
            'エクスポート

            m_frmToyLauncher.GroupExport(sFileName)
        End If

    End Sub

    Private Sub tsmiGroupImport_Click(sender As System.Object, e As System.EventArgs) Handles tsmiGroupImport.Click
        Dim ofdlg As OpenFileDialog = New OpenFileDialog()

        ofdlg.FileName = ""
        ofdlg.Filter = "toyファイル(*.toy)|*.toy|すべてのファイル(*.*)|*.*"
        ofdlg.FilterIndex = 1
        ofdlg.Title = "ToyLauncherのエクスポートファイルを選択してください"
        ofdlg.RestoreDirectory = True
        ofdlg.CheckFileExists = True
        ofdlg.CheckPathExists = True

        If (ofdlg.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim sFileName As String = ofdlg.FileName
            'インポート

            Dim xmlElm As XmlElement = m_frmToyLauncher.GroupImport(sFileName)

            ' Nothing from the parent means the import failed, so no tab is added.
            If (xmlElm Is Nothing) Then
                Exit Sub
            End If
            Dim tp As TabPage = NewTab(xmlElm)

            tcGroup.Focus()
            tp.Select()
        End If
    End Sub

    Private Sub tsmiReLoad_Click(sender As System.Object, e As System.EventArgs) Handles tsmiReLoad.Click

        If MsgBox(tcGroup.SelectedTab.Text & vbCrLf & "リロードしますがよろしいですか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "質問") = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ' The parent reloads the group; no tabs are rebuilt here.
        m_frmToyLauncher.GroupReload()
    End Sub

End Class
