<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIcon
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pbxIcon = New System.Windows.Forms.PictureBox
        Me.cmsIcon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiNewIcon = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNewIconU = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNewIconUR = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNewIconR = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNewIconRD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNewIconD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNewIconLD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNewIconL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiNewIconUL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwap = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwapLU = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwapU = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwapRU = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwapR = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwapRD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwapD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwapLD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSwapL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSameBGIAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDeleteIcon = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSampleImage = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOption = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiGame = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSaveIcons = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiEndApp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiEndToyLauncher = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.pbxIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsIcon.SuspendLayout()
        Me.SuspendLayout()
        '
        'pbxIcon
        '
        Me.pbxIcon.BackColor = System.Drawing.Color.DimGray
        Me.pbxIcon.Location = New System.Drawing.Point(0, 0)
        Me.pbxIcon.Name = "pbxIcon"
        Me.pbxIcon.Size = New System.Drawing.Size(57, 57)
        Me.pbxIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxIcon.TabIndex = 0
        Me.pbxIcon.TabStop = False
        '
        'cmsIcon
        '
        Me.cmsIcon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNewIcon, Me.tsmiSwap, Me.tsmiSameBGIAll, Me.tsmiDeleteIcon, Me.tsmiSampleImage, Me.ToolStripSeparator1, Me.tsmiGroup, Me.tsmiOption, Me.ToolStripSeparator2, Me.tsmiGame, Me.tsmiAbout, Me.tsmiSaveIcons, Me.tsmiEndApp})
        Me.cmsIcon.Name = "cmsOperation"
        Me.cmsIcon.Size = New System.Drawing.Size(153, 280)
        '
        'tsmiNewIcon
        '
        Me.tsmiNewIcon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNewIconU, Me.tsmiNewIconUR, Me.tsmiNewIconR, Me.tsmiNewIconRD, Me.tsmiNewIconD, Me.tsmiNewIconLD, Me.tsmiNewIconL, Me.tsmiNewIconUL})
        Me.tsmiNewIcon.Name = "tsmiNewIcon"
        Me.tsmiNewIcon.Size = New System.Drawing.Size(152, 22)
        Me.tsmiNewIcon.Text = "アイコン追加"
        '
        'tsmiNewIconU
        '
        Me.tsmiNewIconU.Name = "tsmiNewIconU"
        Me.tsmiNewIconU.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNewIconU.Text = "上"
        '
        'tsmiNewIconUR
        '
        Me.tsmiNewIconUR.Name = "tsmiNewIconUR"
        Me.tsmiNewIconUR.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNewIconUR.Text = "右上"
        '
        'tsmiNewIconR
        '
        Me.tsmiNewIconR.Name = "tsmiNewIconR"
        Me.tsmiNewIconR.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNewIconR.Text = "右"
        '
        'tsmiNewIconRD
        '
        Me.tsmiNewIconRD.Name = "tsmiNewIconRD"
        Me.tsmiNewIconRD.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNewIconRD.Text = "右下"
        '
        'tsmiNewIconD
        '
        Me.tsmiNewIconD.Name = "tsmiNewIconD"
        Me.tsmiNewIconD.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNewIconD.Text = "下"
        '
        'tsmiNewIconLD
        '
        Me.tsmiNewIconLD.Name = "tsmiNewIconLD"
        Me.tsmiNewIconLD.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNewIconLD.Text = "左下"
        '
        'tsmiNewIconL
        '
        Me.tsmiNewIconL.Name = "tsmiNewIconL"
        Me.tsmiNewIconL.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNewIconL.Text = "左"
        '
        'tsmiNewIconUL
        '
        Me.tsmiNewIconUL.Name = "tsmiNewIconUL"
        Me.tsmiNewIconUL.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNewIconUL.Text = "左上"
        '
        'tsmiSwap
        '
        Me.tsmiSwap.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSwapLU, Me.tsmiSwapU, Me.tsmiSwapRU, Me.tsmiSwapR, Me.tsmiSwapRD, Me.tsmiSwapD, Me.tsmiSwapLD, Me.tsmiSwapL})
        Me.tsmiSwap.Name = "tsmiSwap"
        Me.tsmiSwap.Size = New System.Drawing.Size(152, 22)
        Me.tsmiSwap.Text = "位置交換"
        '
        'tsmiSwapLU
        '
        Me.tsmiSwapLU.Name = "tsmiSwapLU"
        Me.tsmiSwapLU.Size = New System.Drawing.Size(100, 22)
        Me.tsmiSwapLU.Text = "左上"
        '
        'tsmiSwapU
        '
        Me.tsmiSwapU.Name = "tsmiSwapU"
        Me.tsmiSwapU.Size = New System.Drawing.Size(100, 22)
        Me.tsmiSwapU.Text = "上"
        '
        'tsmiSwapRU
        '
        Me.tsmiSwapRU.Name = "tsmiSwapRU"
        Me.tsmiSwapRU.Size = New System.Drawing.Size(100, 22)
        Me.tsmiSwapRU.Text = "右上"
        '
        'tsmiSwapR
        '
        Me.tsmiSwapR.Name = "tsmiSwapR"
        Me.tsmiSwapR.Size = New System.Drawing.Size(100, 22)
        Me.tsmiSwapR.Text = "右"
        '
        'tsmiSwapRD
        '
        Me.tsmiSwapRD.Name = "tsmiSwapRD"
        Me.tsmiSwapRD.Size = New System.Drawing.Size(100, 22)
        Me.tsmiSwapRD.Text = "右下"
        '
        'tsmiSwapD
        '
        Me.tsmiSwapD.Name = "tsmiSwapD"
        Me.tsmiSwapD.Size = New System.Drawing.Size(100, 22)
        Me.tsmiSwapD.Text = "下"
        '
        'tsmiSwapLD
        '
        Me.tsmiSwapLD.Name = "tsmiSwapLD"
        Me.tsmiSwapLD.Size = New System.Drawing.Size(100, 22)
        Me.tsmiSwapLD.Text = "左下"
        '
        'tsmiSwapL
        '
        Me.tsmiSwapL.Name = "tsmiSwapL"
        Me.tsmiSwapL.Size = New System.Drawing.Size(100, 22)
        Me.tsmiSwapL.Text = "左"
        '
        'tsmiSameBGIAll
        '
        Me.tsmiSameBGIAll.Name = "tsmiSameBGIAll"
        Me.tsmiSameBGIAll.Size = New System.Drawing.Size(152, 22)
        Me.tsmiSameBGIAll.Text = "全て同じ背景"
        '
        'tsmiDeleteIcon
        '
        Me.tsmiDeleteIcon.Name = "tsmiDeleteIcon"
        Me.tsmiDeleteIcon.Size = New System.Drawing.Size(152, 22)
        Me.tsmiDeleteIcon.Text = "削除"
        '
        'tsmiSampleImage
        '
        Me.tsmiSampleImage.Name = "tsmiSampleImage"
        Me.tsmiSampleImage.Size = New System.Drawing.Size(152, 22)
        Me.tsmiSampleImage.Text = "サンプル画像"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'tsmiGroup
        '
        Me.tsmiGroup.Name = "tsmiGroup"
        Me.tsmiGroup.Size = New System.Drawing.Size(152, 22)
        Me.tsmiGroup.Text = "グループ"
        '
        'tsmiOption
        '
        Me.tsmiOption.Name = "tsmiOption"
        Me.tsmiOption.Size = New System.Drawing.Size(152, 22)
        Me.tsmiOption.Text = "オプション"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'tsmiGame
        '
        Me.tsmiGame.Name = "tsmiGame"
        Me.tsmiGame.Size = New System.Drawing.Size(152, 22)
        Me.tsmiGame.Text = "ミニゲーム"
        '
        'tsmiAbout
        '
        Me.tsmiAbout.Name = "tsmiAbout"
        Me.tsmiAbout.Size = New System.Drawing.Size(152, 22)
        Me.tsmiAbout.Text = "About"
        '
        'tsmiSaveIcons
        '
        Me.tsmiSaveIcons.Name = "tsmiSaveIcons"
        Me.tsmiSaveIcons.Size = New System.Drawing.Size(152, 22)
        Me.tsmiSaveIcons.Text = "保存"
        '
        'tsmiEndApp
        '
        Me.tsmiEndApp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiEndToyLauncher})
        Me.tsmiEndApp.Name = "tsmiEndApp"
        Me.tsmiEndApp.Size = New System.Drawing.Size(152, 22)
        Me.tsmiEndApp.Text = "終了"
        '
        'tsmiEndToyLauncher
        '
        Me.tsmiEndToyLauncher.Name = "tsmiEndToyLauncher"
        Me.tsmiEndToyLauncher.Size = New System.Drawing.Size(174, 22)
        Me.tsmiEndToyLauncher.Text = "ToyLauncher終了"
        '
        'frmIcon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(57, 57)
        Me.Controls.Add(Me.pbxIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmIcon"
        CType(Me.pbxIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsIcon.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbxIcon As System.Windows.Forms.PictureBox
    Friend WithEvents cmsIcon As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiNewIcon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewIconU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewIconUR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewIconR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewIconRD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewIconD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewIconLD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewIconL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewIconUL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwapLU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwapU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwapRU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwapR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwapRD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwapD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwapLD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSwapL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDeleteIcon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiEndApp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSampleImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEndToyLauncher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSaveIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSameBGIAll As System.Windows.Forms.ToolStripMenuItem

End Class
