' Shows one launcher icon: a picture box that paints an optional background image, the associated
' icon of a program and the program's shortened name, and starts that program on double-click.
' Each tile's settings are kept both in fields and in the XmlElement given through thisXmlElm, and
' drag-and-drop and the shared-background menu update the two together. The owning frmToyLauncher,
' taken from Owner at Load, handles creating, deleting, finding, sticking and moving icons, as
' well as groups, saving and the game. During the game, InitGame must run first, so that left
' clicks count down m_nGameHitCount until the icon is marked dead.
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text

Partial Public Class frmIcon

    Private m_GUID As String    'アイコンのGUID
    Private m_xmlElm As XmlElement  'アイコンのXMLノード
    Private m_frmToyLauncher As frmToyLauncher 'ToyLauncherフォーム
    Private m_strBGImagePath As String  'アイコンの背景画像のパス
    Private m_strProgramPath As String  'アイコンが指すプログラムのパス
    Private m_imgBackGround As Bitmap = Nothing 'アイコンの背景画像
    Private m_Icon As Icon = Nothing   '対応するプログラムのアイコン
    ''' <summary>
    ''' Set on every mouse press and subtracted from later move positions, so a drag keeps the
    ''' pressed point under the pointer.
    ''' </summary>
    Private m_pointMouse As Point    'マウスポインタの位置（アイコンの背景でマウスボタンが押された時のマウスポインタの相対位置）
    ''' <summary>
    ''' Set only by a press in the picture box and consumed by the next MouseUp, so a release with
    ''' no matching right press here opens no menu.
    ''' </summary>
    Private m_bIsMouseDownRight As Boolean = False  'マウスの右ボタンが押されたかどうかを表すフラグ
    ''' <summary>
    ''' Set by KeyDown while Ctrl is held without Alt, and cleared by a key press with neither
    ''' modifier or by any mouse release; MouseDown reads it to decide on sticking.
    ''' </summary>
    Private m_bCtrlKey As Boolean = False   'Ctrlが押されたか表すフラグ
    ''' <summary>
    ''' Once true, further left clicks during the game no longer change the hit count.
    ''' </summary>
    Private m_bGameDead As Boolean = False  'ゲームでアイコンが寝ているか表すフラグ
    Private m_pLocationReserved As Point     'ゲームでゲーム開始時の画像表示位置
    ''' <summary>
    ''' Only stored and exposed through GameMotionKind; nothing in this form reads it.
    ''' </summary>
    Private m_nGameMotionKind As Integer    'ゲームでアイコンの動作種別（0:蚊, 1:芋虫, 2:飛蝗, 3:甲虫）
    ''' <summary>
    ''' Decremented once per left click during the game; InitGame sets it to 1.
    ''' </summary>
    Private m_nGameHitCount As Integer       'ゲームで一度アイコンに触れた時に表示位置を変える回数

    Public Sub New()
        InitializeComponent()
        ' MouseDown is wired here instead of with Handles, once per form instance.
        AddHandler pbxIcon.MouseDown, AddressOf pbxIcon_MouseDown
    End Sub

    Public Property thisGUID() As String
        Get
            Return m_GUID
        End Get
        Set(ByVal NewValue As String)
            m_GUID = NewValue
        End Set
    End Property

    Public Property thisXmlElm() As XmlElement
        Get
            Return m_xmlElm
        End Get
        Set(ByVal NewValue As XmlElement)
            m_xmlElm = NewValue
        End Set
    End Property

    Public Property ProgramPath() As String
        Get
            Return m_strProgramPath
        End Get
        Set(ByVal NewValue As String)
            m_strProgramPath = NewValue
        End Set
    End Property

    Public Property BGImagePath() As String
        Get
            Return m_strBGImagePath
        End Get
        Set(ByVal NewValue As String)
            m_strBGImagePath = NewValue
        End Set
    End Property

    Public Property GameDead() As Boolean
        Get
            Return m_bGameDead
        End Get
        Set(ByVal NewValue As Boolean)
            m_bGameDead = NewValue
        End Set
    End Property

    Public ReadOnly Property ReservedLocation() As Point
        Get
            Return m_pLocationReserved
        End Get
    End Property

    Public Property GameMotionKind() As Integer
        Get
            Return m_nGameMotionKind
        End Get
        Set(ByVal NewValue As Integer)
            m_nGameMotionKind = NewValue
        End Set
    End Property

    Public Property GameHitCount() As Integer
        Get
            Return m_nGameHitCount
        End Get
        Set(ByVal NewValue As Integer)
            m_nGameHitCount = NewValue
        End Set
    End Property

    Private Sub frmIcon_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        pbxIcon.Invalidate()
    End Sub
    Private Sub frmIcon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        pbxIcon.Invalidate()
    End Sub

    Private Sub frmIcon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fixed tile size, within which Paint lays out the frame, the 32-pixel icon at (13,10) and
        ' the name at y 43. The Owner cast below must yield a frmToyLauncher set before showing,
        ' since every menu item and shortcut goes through it.
        Me.Width = AppConstClass.IconWidth
        Me.Height = AppConstClass.IconHeight

        'ドラッグアンドドロップ可能にする
        pbxIcon.AllowDrop = True

        'ToyLauncherフォームの設定
        m_frmToyLauncher = CType(Me.Owner, frmToyLauncher)

        'アイコンの背景画像を読み込む
        If m_strBGImagePath.Length > 0 Then
            'アイコンの背景画像が実在した場合、設定する。
            If File.Exists(m_strBGImagePath) Then
                ' The path properties must be assigned (empty is allowed) before Load, because
                ' Length is read without a Nothing check.
                pbxIcon.Image = New Bitmap(m_strBGImagePath)
            Else
                ' A missing file clears only the field; the XML attribute is not changed here.
                m_strBGImagePath = ""
            End If
        End If

        'アイコンに対応するプログラムのアイコンを読み込む
        If m_strProgramPath.Length > 0 Then
            'アイコンに対応するプログラムのアイコンが実在した場合、設定する。
            If File.Exists(m_strProgramPath) Then
                ' ExtractAssociatedIcon gives the icon Windows shows for the file; while m_Icon
                ' stays Nothing, Paint draws only the focus frame.
                m_Icon = Icon.ExtractAssociatedIcon(m_strProgramPath)
            Else
                m_strProgramPath = ""
            End If
        End If

    End Sub

    ''' <summary>キーが押された時</summary>
    ''' <remarks></remarks>
    Private Sub frmIcon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyData carries the modifier bits and KeyCode the bare key; Alt is tested first, so
        ' Ctrl+Alt combinations take the Alt branch and leave m_bCtrlKey as it was.
        If (e.KeyData And Keys.Alt) = Keys.Alt Then
            Select Case e.KeyCode
                ' Alt+arrow moves this tile one tile size in that direction without touching other
                ' icons.
                Case Keys.Up
                    MoveIconU()
                Case Keys.Right
                    MoveIconR()
                Case Keys.Down
                    MoveIconD()
                Case Keys.Left
                    MoveIconL()

                ' Alt+E, R, D, C, X, Z, S and W create a new icon in the cell up, up-right, right,
                ' right-down, down, left-down, left and up-left of this one.
                Case Keys.E
                    NewIconU()
                Case Keys.R
                    NewIconUR()
                Case Keys.D
                    NewIconR()
                Case Keys.C
                    NewIconRD()
                    Exit Sub
                Case Keys.X
                    NewIconD()
                Case Keys.Z
                    NewIconLD()
                Case Keys.S
                    NewIconL()
                Case Keys.W
                    NewIconUL()
                Case Else
            End Select
        ElseIf (e.KeyData And Keys.Control) = Keys.Control Then
            ' Set before the shortcut is matched, so any Ctrl key, even one with no shortcut, arms
            ' stick-on-click for the next left press.
            m_bCtrlKey = True
            Select Case e.KeyCode
                Case Keys.Q
                    m_frmToyLauncher.VisibleGroupSelect()
                Case Keys.S
                    m_frmToyLauncher.SaveIcons()
                Case Keys.Right
                    m_frmToyLauncher.GroupNext()
                Case Keys.Left
                    m_frmToyLauncher.GroupPrev()
                Case Keys.Up
                    m_frmToyLauncher.GroupFirst()
                Case Keys.Down
                    m_frmToyLauncher.GroupMiddle()
            End Select
        Else
            ' A key with neither Alt nor Ctrl disarms sticking.
            m_bCtrlKey = False
        End If
    End Sub

    ''' <summary>アイコンがダブルクリックされた時</summary>
    ''' <remarks>アイコンに対応するプログラムを起動する。</remarks>
    Private Sub pbxIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxIcon.DoubleClick
        ' An empty path (no program set, or cleared at Load) still reaches LaunchProgram, whose
        ' catch reports the start error.
        frmIcon.LaunchProgram(m_strProgramPath, "")
    End Sub

    ''' <summary>ドラッグしたアイコンがコントロール上に来た時</summary>
    ''' <remarks>ドラッグの効果を設定する。</remarks>
    Private Sub pbxIcon_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pbxIcon.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Bit 8 of KeyState is the Ctrl key: a Ctrl-drop becomes Copy and sets the background
            ' image, while a plain drop becomes Move and sets the program, because DragDrop
            ' branches on this Effect.
            If (e.KeyState And 8) = 8 Then
                'Ctrlキーが押された場合
                e.Effect = DragDropEffects.Copy
            Else
                'Ctrlキーが押されていない場合
                e.Effect = DragDropEffects.Move
            End If
        Else
            ' Non-file data is refused, so DragDrop only acts on file lists.
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>ドラッグアンドドロップされた時</summary>
    ''' <remarks>アイコンの背景ファイル、またはアイコンが指すプログラムを設定する。</remarks>
    Private Sub pbxIcon_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pbxIcon.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only the first dropped path is used; any further files are ignored.
            Dim astrFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            If e.Effect = DragDropEffects.Copy Then
                Try
                    ' The Bitmap is built before the field and XML change, so a non-image file
                    ' throws here and leaves all three as they were.
                    pbxIcon.Image = New Bitmap(astrFiles(0))
                    m_strBGImagePath = astrFiles(0)
                    m_xmlElm.SetAttribute("BGImagePath", astrFiles(0))
                Catch ex As Exception
                    MsgBox("このファイルは画像ファイルではありません。", MsgBoxStyle.Critical, "エラー")
                End Try
            ElseIf e.Effect = DragDropEffects.Move Then
                Try
                    ' The program's associated icon is read first, so a drop that has none (a
                    ' folder) leaves the path and XML unchanged; the repaint draws the new name.
                    m_Icon = Icon.ExtractAssociatedIcon(astrFiles(0))
                    m_strProgramPath = astrFiles(0)
                    m_xmlElm.SetAttribute("ProgramPath", astrFiles(0))
                    pbxIcon.Invalidate()
                Catch ex As Exception
                    MsgBox("このファイルは登録できません。", MsgBoxStyle.Critical, "エラー")
                End Try
            End If
        End If
    End Sub

    ''' <summary>マウスボタンが上に来た後にマウスボタンが上がった時</summary>
    ''' <remarks></remarks>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <history>
    ''' 2012/01/04  右クリックしてコンテキストメニューを表示した後、
    '''             コンテキストメニュー外をクリックした時にコンテキストメニューを消すと共に、
    '''             アイコンの動作「起動」が反応しないように修正
    ''' </history>
    Private Sub pbxIcon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxIcon.MouseUp
        ' Any release disarms the Ctrl flag, so sticking needs Ctrl pressed again before the next
        ' click.
        m_bCtrlKey = False

        ' A release without a right press recorded in this picture box is ignored.
        If Not m_bIsMouseDownRight Then
            Return
        End If

        ' Cleared before the button check, so one press opens at most one menu.
        m_bIsMouseDownRight = False
        If (e.Button And MouseButtons.Right) = MouseButtons.Right Then
            ' Deletion is offered only when the XML parent holds more than this node: with 1 child
            ' the item is disabled, so the last element under that parent can't be removed from
            ' this menu.
            tsmiDeleteIcon.Enabled = m_xmlElm.ParentNode.ChildNodes.Count > 1
            cmsIcon.Show(pbxIcon, New Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>アイコンの背景のピクチャーボックス上でマウスボタンが押された時</summary>
    ''' <remarks>
    ''' ドラッグの起点を記録する。ゲーム中は左クリックでアイコンに当たり、Ctrlキーが押されていれば近くのアイコンをくっつける。
    ''' </remarks>
    Private Sub pbxIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Location is relative to the picture box; MouseMove uses it as the grab offset.
        m_pointMouse = e.Location
        m_bIsMouseDownRight = (e.Button And MouseButtons.Right) = MouseButtons.Right

        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' During the game, left clicks only count hits: a live icon with hit count 1 (as
            ' InitGame sets) is dead after one click, and dead icons ignore further clicks.
            ' Sticking happens only outside the game and only while the Ctrl flag is armed.
            If m_frmToyLauncher.GamePlaying Then
                If Not m_bGameDead Then
                    m_nGameHitCount -= 1
                    m_bGameDead = m_nGameHitCount <= 0
                End If
            ElseIf m_bCtrlKey Then
                m_frmToyLauncher.StickIcon(Me)
            End If
        End If
    End Sub

    ''' <summary>アイコンの背景のピクチャーボックス上でマウスが動いた時</summary>
    ''' <remarks>
    ''' アイコンの移動を行う。
    ''' </remarks>
    Private Sub pbxIcon_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxIcon.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' Because the form follows the pointer, the grab point stays under it. For example,
            ' grabbed at (10,5) and now at (14,5) in picture box coordinates, the form moves 4
            ' pixels right, and the same (4,0) offset goes to MoveCluster along with this form.
            Me.Location = New Point(Me.Location.X + e.X - m_pointMouse.X, Me.Location.Y + e.Y - m_pointMouse.Y)
            m_frmToyLauncher.MoveCluster(Me, New Point(e.X - m_pointMouse.X, e.Y - m_pointMouse.Y))
        End If
    End Sub

    Private Sub tsmiNewIconU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewIconU.Click
        NewIconU()
    End Sub
    Private Sub NewIconU()
        ' NewIcon returns the created form, and its position is set afterwards. For a tile at
        ' (100,200) of size 64 by 64, the cell above is (100,136); the other seven helpers differ
        ' only in adding or subtracting Width and Height.
        m_frmToyLauncher.NewIcon(Me).Location = New Point(Me.Left, Me.Top - Me.Height)
    End Sub

    Private Sub tsmiNewIconUR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewIconUR.Click
        NewIconUR()
    End Sub
    Private Sub NewIconUR()
        m_frmToyLauncher.NewIcon(Me).Location = New Point(Me.Left + Me.Width, Me.Top - Me.Height)
    End Sub

    Private Sub tsmiNewIconR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewIconR.Click
        NewIconR()
    End Sub
    Private Sub NewIconR()
        m_frmToyLauncher.NewIcon(Me).Location = New Point(Me.Left + Me.Width, Me.Top)
    End Sub

    Private Sub tsmiNewIconRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewIconRD.Click
        NewIconRD()
    End Sub
    Private Sub NewIconRD()
        m_frmToyLauncher.NewIcon(Me).Location = New Point(Me.Left + Me.Width, Me.Top + Me.Height)
    End Sub

    Private Sub tsmiNewIconD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewIconD.Click
        NewIconD()
    End Sub
    Private Sub NewIconD()
        m_frmToyLauncher.NewIcon(Me).Location = New Point(Me.Left, Me.Top + Me.Height)
    End Sub

    Private Sub tsmiNewIconLD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewIconLD.Click
        NewIconLD()
    End Sub
    Private Sub NewIconLD()
        m_frmToyLauncher.NewIcon(Me).Location = New Point(Me.Left - Me.Width, Me.Top + Me.Height)
    End Sub

    Private Sub tsmiNewIconL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewIconL.Click
        NewIconL()
    End Sub
    Private Sub NewIconL()
        m_frmToyLauncher.NewIcon(Me).Location = New Point(Me.Left - Me.Width, Me.Top)
    End Sub

    Private Sub tsmiNewIconUL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewIconUL.Click
        NewIconUL()
    End Sub
    Private Sub NewIconUL()
        m_frmToyLauncher.NewIcon(Me).Location = New Point(Me.Left - Me.Width, Me.Top - Me.Height)
    End Sub

    ''' <summary>
    ''' Each move shifts this form alone by one tile width or height, keeping it aligned with
    ''' neighbours placed by the NewIcon helpers.
    ''' </summary>
    Private Sub MoveIconU()
        Me.Location = New Point(Me.Left, Me.Top - Me.Height)
    End Sub

    Private Sub MoveIconR()
        Me.Location = New Point(Me.Left + Me.Width, Me.Top)
    End Sub

    Private Sub MoveIconD()
        Me.Location = New Point(Me.Left, Me.Top + Me.Height)
    End Sub

    Private Sub MoveIconL()
        Me.Location = New Point(Me.Left - Me.Width, Me.Top)
    End Sub

    Private Sub tsmiSwapLU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSwapLU.Click
        ' SearchIcon is asked for the exact neighbouring cell position; when it returns Nothing
        ' the item does nothing. The other seven swap items differ only in the offset.
        Dim frmTarget As frmIcon = m_frmToyLauncher.SearchIcon(Me.Left - Me.Width, Me.Top - Me.Height)

        If frmTarget IsNot Nothing Then
            SwapIcons(Me, frmTarget)
        End If
    End Sub

    Private Sub tsmiSwapU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSwapU.Click
        Dim frmTarget As frmIcon = m_frmToyLauncher.SearchIcon(Me.Left, Me.Top - Me.Height)

        If frmTarget IsNot Nothing Then
            SwapIcons(Me, frmTarget)
        End If
    End Sub

    Private Sub tsmiSwapRU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSwapRU.Click
        Dim frmTarget As frmIcon = m_frmToyLauncher.SearchIcon(Me.Left + Me.Width, Me.Top - Me.Height)

        If frmTarget IsNot Nothing Then
            SwapIcons(Me, frmTarget)
        End If
    End Sub

    Private Sub tsmiSwapR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSwapR.Click
        Dim frmTarget As frmIcon = m_frmToyLauncher.SearchIcon(Me.Left + Me.Width, Me.Top)

        If frmTarget IsNot Nothing Then
            SwapIcons(Me, frmTarget)
        End If
    End Sub

    Private Sub tsmiSwapRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSwapRD.Click
        Dim frmTarget As frmIcon = m_frmToyLauncher.SearchIcon(Me.Left + Me.Width, Me.Top + Me.Height)

        If frmTarget IsNot Nothing Then
            SwapIcons(Me, frmTarget)
        End If
    End Sub

    Private Sub tsmiSwapD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSwapD.Click
        Dim frmTarget As frmIcon = m_frmToyLauncher.SearchIcon(Me.Left, Me.Top + Me.Height)

        If frmTarget IsNot Nothing Then
            SwapIcons(Me, frmTarget)
        End If
    End Sub

    Private Sub tsmiSwapLD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSwapLD.Click
        Dim frmTarget As frmIcon = m_frmToyLauncher.SearchIcon(Me.Left - Me.Width, Me.Top + Me.Height)

        If frmTarget IsNot Nothing Then
            SwapIcons(Me, frmTarget)
        End If
    End Sub

    Private Sub tsmiSwapL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSwapL.Click
        Dim frmTarget As frmIcon = m_frmToyLauncher.SearchIcon(Me.Left - Me.Width, Me.Top)

        If frmTarget IsNot Nothing Then
            SwapIcons(Me, frmTarget)
        End If
    End Sub

    ''' <summary>
    ''' Only the two locations are exchanged; frm1's old position is held in pointReserve because
    ''' the first assignment overwrites it. Neither XML element is touched, and Me need not be one
    ''' of the two forms.
    ''' </summary>
    Public Sub SwapIcons(ByVal frm1 As frmIcon, ByVal frm2 As frmIcon)
        Dim pointReserve As Point = New Point(frm1.Left, frm1.Top)

        frm1.Location = New Point(frm2.Left, frm2.Top)
        frm2.Location = pointReserve
    End Sub

    Private Sub tsmiDeleteIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDeleteIcon.Click
        ' Reachable only when MouseUp found more than one child node under this icon's XML parent.
        m_frmToyLauncher.DeleteIcon(Me)
    End Sub

    ''' <summary>アイコンを描画する際に発生する</summary>
    ''' <remarks>アイコン領域内にアイコンの名前をテキスト描画する。</remarks>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub pbxIcon_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxIcon.Paint
        ' A red frame marks the focused tile, and the GotFocus and LostFocus handlers invalidate
        ' so it appears and disappears. Width and height minus 1 keep the frame inside the box,
        ' since DrawRectangle covers one extra pixel on each axis.
        If Me.Focused Then
            e.Graphics.DrawRectangle(Pens.Red, New Rectangle(New Point(0, 0), New Size(AppConstClass.IconWidth - 1, AppConstClass.IconHeight - 1)))
        End If
        ' With no program icon, only the background image and the focus frame show; the name is
        ' not drawn either.
        If m_Icon Is Nothing Then
            Exit Sub
        End If
        e.Graphics.DrawIcon(m_Icon, New Rectangle(New Point(13, 10), New Size(32, 32)))

        ' The name is the file name without its last extension: "my.tool.exe" gives "my.tool", and
        ' a name with no dot is kept whole.
        Dim strProgram As String = Path.GetFileName(m_strProgramPath)
        If strProgram.LastIndexOf(".") >= 0 Then
            strProgram = strProgram.Substring(0, strProgram.LastIndexOf("."))
        End If
        Dim sSize As Size = TextRenderer.MeasureText(e.Graphics, strProgram, Me.Font)

        ' When the name is too wide, the loop finds the first prefix that no longer fits with ".."
        ' appended and keeps one character less. If "Calc.." fits but "Calcu.." doesn't, i is 4
        ' and the text becomes "Calc..". The loop always exits early, since the full name plus
        ' ".." is wider still; if even one character plus ".." is too wide, only ".." is drawn.
        If Me.Width < sSize.Width Then
            Dim i As Integer
            For i = 0 To strProgram.Length - 1
                sSize = TextRenderer.MeasureText(e.Graphics, strProgram.Substring(0, i + 1) & "..", Me.Font)
                If Me.Width < sSize.Width Then
                    Exit For
                End If
            Next
            strProgram = strProgram.Substring(0, i) & ".."
            sSize = TextRenderer.MeasureText(e.Graphics, strProgram, Me.Font)
        End If


        ' Centred with integer division: text 40 pixels wide in a 64-pixel tile starts at x 12. y
        ' 43 sits just below the icon, which covers y 10 to 41.
        e.Graphics.DrawString(strProgram, Me.Font, Brushes.Black, New Point((Me.Width - sSize.Width) \ 2, 43))
    End Sub

    Public Shared Sub LaunchProgram(ByVal strProgramPath As String, ByVal strArguments As String)
        ' Shared, so it can be called without an icon instance. Any start failure, including an
        ' empty or missing path, is shown as a message with the exception text instead of
        ' propagating.
        Dim udtProcessInfo As New ProcessStartInfo()

        udtProcessInfo.FileName = strProgramPath
        udtProcessInfo.Arguments = strArguments
        Try
            Process.Start(udtProcessInfo)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "プログラム実行エラー")
        End Try

    End Sub

    Private Sub tsmiGame_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiGame.Click
        Dim dlgGameExplain As New frmGameExplain
        ' The game starts only when the explanation dialog returns OK.
        If dlgGameExplain.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            m_frmToyLauncher.PlayGame()
        End If
    End Sub

    Public Sub InitGame()
        ' Resets for one round: the icon is alive, its current Location is saved for
        ' ReservedLocation, and one click kills it unless GameHitCount is set afterwards.
        m_bGameDead = False
        m_pLocationReserved = Me.Location
        m_nGameHitCount = 1
    End Sub

    ''' <summary>グループ選択画面表示ボタンをクリック</summary>
    ''' <remarks></remarks>
    Private Sub tsmiGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiGroup.Click
        m_frmToyLauncher.VisibleGroupSelect()
    End Sub

    Private Sub tsmiSampleImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSampleImage.Click
        m_frmToyLauncher.ShowBGISelecter()
    End Sub

    ''' <summary>アイコン保存メニュークリック時</summary>
    ''' <remarks></remarks>
    Private Sub tsmiSaveIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSaveIcons.Click
        m_frmToyLauncher.SaveIcons()
    End Sub

    Private Sub tsmiOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOption.Click
        m_frmToyLauncher.ShowOptionDialog()
    End Sub

    ''' <summary>Aboutダイアログ表示</summary>
    ''' <remarks></remarks>
    Private Sub tsmiAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAbout.Click
        ' The dialog is owned by the launcher form rather than this tile, and it is disposed
        ' explicitly because a form shown with ShowDialog is not disposed on close.
        Dim dlgAbout As New frmAbout

        dlgAbout.ToyLauncher = m_frmToyLauncher
        dlgAbout.ShowDialog(m_frmToyLauncher)
        dlgAbout.Dispose()
    End Sub

    Private Sub tsmiEndToyLauncher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiEndToyLauncher.Click
        m_frmToyLauncher.EndApp()
    End Sub

    Private Sub tsmiSameBGIAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSameBGIAll.Click
        ' Every other icon in the owner's list gets this icon's path in both its field and its
        ' XML, plus the same Bitmap instance rather than a copy. An icon with no background passes
        ' on its empty path and no image.
        For Each frm As frmIcon In m_frmToyLauncher.listIcons
            If frm Is Me Then
                Continue For
            End If
            frm.m_strBGImagePath = m_strBGImagePath
            frm.thisXmlElm.SetAttribute("BGImagePath", m_strBGImagePath)
            frm.pbxIcon.Image = pbxIcon.Image
        Next
    End Sub

End Class
