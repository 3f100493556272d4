Public Class frmOption
    Private Sub frmOption_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ckbxGroupDlgNotShowFirst.Checked = My.Settings.GroupDlgNotShowFirst

        ' Codes 65 to 90 are the letters A to Z; a saved HotKey outside them leaves nothing
        ' selected.
        For i As Integer = 65 To 90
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
