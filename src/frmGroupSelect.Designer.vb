<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupSelect
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tcGroup = New System.Windows.Forms.TabControl()
        Me.cmsGroup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiGroupHide = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGroupAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGroupDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGroupRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGroupExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGroupImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiReLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcGroup
        '
        Me.tcGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcGroup.Location = New System.Drawing.Point(0, 0)
        Me.tcGroup.Multiline = True
        Me.tcGroup.Name = "tcGroup"
        Me.tcGroup.SelectedIndex = 0
        Me.tcGroup.Size = New System.Drawing.Size(391, 55)
        Me.tcGroup.TabIndex = 0
        '
        'cmsGroup
        '
        Me.cmsGroup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiGroupHide, Me.ToolStripSeparator1, Me.tsmiGroupAdd, Me.tsmiGroupDelete, Me.tsmiGroupRename, Me.tsmiReLoad, Me.ToolStripSeparator2, Me.tsmiGroupExport, Me.tsmiGroupImport})
        Me.cmsGroup.Name = "ContextMenuStrip1"
        Me.cmsGroup.Size = New System.Drawing.Size(153, 192)
        '
        'tsmiGroupHide
        '
        Me.tsmiGroupHide.Name = "tsmiGroupHide"
        Me.tsmiGroupHide.Size = New System.Drawing.Size(152, 22)
        Me.tsmiGroupHide.Text = "隠す"
        '
        'tsmiGroupAdd
        '
        Me.tsmiGroupAdd.Name = "tsmiGroupAdd"
        Me.tsmiGroupAdd.Size = New System.Drawing.Size(152, 22)
        Me.tsmiGroupAdd.Text = "追加"
        '
        'tsmiGroupDelete
        '
        Me.tsmiGroupDelete.Name = "tsmiGroupDelete"
        Me.tsmiGroupDelete.Size = New System.Drawing.Size(152, 22)
        Me.tsmiGroupDelete.Text = "削除"
        '
        'tsmiGroupRename
        '
        Me.tsmiGroupRename.Name = "tsmiGroupRename"
        Me.tsmiGroupRename.Size = New System.Drawing.Size(152, 22)
        Me.tsmiGroupRename.Text = "名前変更"
        '
        'tsmiGroupExport
        '
        Me.tsmiGroupExport.Name = "tsmiGroupExport"
        Me.tsmiGroupExport.Size = New System.Drawing.Size(152, 22)
        Me.tsmiGroupExport.Text = "エクスポート"
        '
        'tsmiGroupImport
        '
        Me.tsmiGroupImport.Name = "tsmiGroupImport"
        Me.tsmiGroupImport.Size = New System.Drawing.Size(152, 22)
        Me.tsmiGroupImport.Text = "インポート"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'tsmiReLoad
        '
        Me.tsmiReLoad.Name = "tsmiReLoad"
        Me.tsmiReLoad.Size = New System.Drawing.Size(152, 22)
        Me.tsmiReLoad.Text = "リロード"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'frmGroupSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(391, 55)
        Me.ControlBox = False
        Me.Controls.Add(Me.tcGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmGroupSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "グループ"
        Me.cmsGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcGroup As System.Windows.Forms.TabControl
    Friend WithEvents cmsGroup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiGroupHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGroupAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGroupDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGroupRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGroupExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGroupImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiReLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
