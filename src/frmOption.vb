Public Class frmOption
    Private Sub frmOption_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ckbxGroupDlgNotShowFirst.Checked = My.Settings.GroupDlgNotShowFirst

        ' The key codes of A to Z are their character codes; a saved HotKey outside them leaves
        ' nothing selected.
        For i As Integer = Keys.A To Keys.Z
            Dim iIndex As Integer = cmbxHotKey.Items.Add(Chr(i))
            If My.Settings.HotKey = i Then
                cmbxHotKey.SelectedIndex = iIndex
            End If
        Next
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
