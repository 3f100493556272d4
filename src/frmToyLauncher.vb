''' <summary>
''' Runs a hidden launcher window that owns a set of small icon forms (frmIcon), organised into
''' named groups stored in one XML document and written to Launcher.xml. Load reads or creates that
''' document, shows the first group's icons and opens a group selector whose tab index drives group
''' switching; GroupChange, DeleteGroup and GroupReload rebuild m_listIcons from the current group
''' element. Each icon form and its XML element are linked by a GUID, and positions are copied from
''' the forms into the XML only when SaveIcons runs, before a group switch and on close. A Ctrl+Alt
''' hot key toggles icon visibility, or ends a running game. PlayGame scatters the icons and makes
''' Timer1 move them by one of four motion patterns until every icon reports GameDead.
''' </summary>
Public Class frmToyLauncher
    Private Declare Function RegisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As System.Windows.Forms.Keys) As Integer
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal id As Integer) As Integer

    'Modifiers
    Private Const MOD_ALT As Integer = &H1
    Private Const MOD_CONTROL As Integer = &H2
    Private Const MOD_SHIFT As Integer = &H4
    Private Const MOD_WIN As Integer = &H8

    'Message
    Private Const WM_HOTKEY As Integer = &H312

    'Global Atom Functions 
    Private Declare Function GlobalAddAtom Lib "kernel32" Alias "GlobalAddAtomA" (ByVal lpString As String) As Short
    Private Declare Function GlobalDeleteAtom Lib "kernel32" (ByVal nAtom As Short) As Short

    ''' <summary>
    ''' Atom number from GlobalAddAtom, reused as the hot key id so the close handler can unregister
    ''' and delete the same value.
    ''' </summary>
    Private m_hotkeyID As Short
    ''' <summary>
    ''' Overwritten in Load with AppConstClass.SystemGrade; the initial value only lasts until then.
    ''' </summary>
    Private m_nGrade As Integer = AppConstClass.GRADE_STANDARD
    Private m_frmGroupSelect As frmGroupSelect
    Private m_frmBGISelecter As frmBGISelecter
    ''' <summary>
    ''' Tracks whether the group selector is shown; VisibleGroupSelect flips it, so it must agree
    ''' with the selector's real state.
    ''' </summary>
    Private m_bVisibleGroupSelect As Boolean = False
    Private m_bVisibleIcons As Boolean = True
    ''' <summary>
    ''' Forms of the current group only; rebuilt on every group switch, and every icon operation
    ''' below walks this list.
    ''' </summary>
    Private m_listIcons As New List(Of frmIcon)
    Private m_xmlDocLauncher As Xml.XmlDocument
    ''' <summary>
    ''' Group element that new icons are appended to and that rename, delete, export and reload act
    ''' on.
    ''' </summary>
    Private m_xmlElmGroupNow As Xml.XmlElement
    ''' <summary>
    ''' While True, SaveIcons skips writing, so the scattered game positions never reach the XML or
    ''' the file.
    ''' </summary>
    Private m_bGamePlaying As Boolean = False

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base handler runs first, then any WM_HOTKEY message toggles; the hot key id is not
        ' checked, which works because only one hot key is registered.
        MyBase.WndProc(m)

        If m.Msg = WM_HOTKEY Then
            HotKeyProc()
        End If
    End Sub

    Private Sub HotKeyProc()
        VisibleIcons()
    End Sub

    Private Sub VisibleIcons()
        ' A hot key press during a game ends it instead of toggling visibility: the timer stops
        ' and every icon returns to its ReservedLocation.
        If m_bGamePlaying Then
            Timer1.Stop()
            m_bGamePlaying = False

            For Each frm As frmIcon In m_listIcons
                frm.Location = frm.ReservedLocation ' ゲーム中に移動したものを元にもどす
            Next

        Else
            ' Visibility is a single shared flag, so all icons always show or hide together.
            m_bVisibleIcons = Not m_bVisibleIcons
            For Each frm As frmIcon In m_listIcons
                frm.Visible = m_bVisibleIcons
            Next
        End If
    End Sub

    Private Sub frmToyLauncher_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saving comes first so the current icon positions are in the file even if the settings
        ' writes below fail.
        If Not Me.SaveIcons() Then
            MsgBox("保存に失敗しました。", MsgBoxStyle.Critical, "エラー")
        End If
        ' Assumes Load created the group selector; its bounds and selected tab are restored from
        ' these settings on the next start.
        My.Settings.frmGroupLeft = m_frmGroupSelect.Left
        My.Settings.frmGroupTop = m_frmGroupSelect.Top
        My.Settings.frmGroupWidth = m_frmGroupSelect.Width
        My.Settings.frmGroupHeight = m_frmGroupSelect.Height
        My.Settings.frmGroupNo = m_frmGroupSelect.tcGroup.SelectedIndex
        My.Settings.Save()


        'ホットキー削除
        UnregisterHotKey(Me.Handle, m_hotkeyID)
        ' The hot key is unregistered before its atom is deleted, since the atom number is the hot
        ' key id.
        GlobalDeleteAtom(m_hotkeyID)
    End Sub

    Private Sub frmToyLauncher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'ホットキー 登録
        'グローバルアトムを登録（この部分を自分のユニークな文字列に変更の事）
        m_hotkeyID = GlobalAddAtom("GlobalHotKey " & Me.GetHashCode.ToString)

        ' Registered once here with Ctrl+Alt and the key in My.Settings.HotKey; a key changed in
        ' the option dialog takes effect only at the next start.
        RegisterHotKey(Me.Handle, m_hotkeyID, MOD_ALT Or MOD_CONTROL, My.Settings.HotKey)

        'システム定義　一旦固定
        m_nGrade = AppConstClass.SystemGrade

        'アイコン　表示　ON固定
        m_bVisibleIcons = True
        'グループセレクタ表示　ON固定
        m_bVisibleGroupSelect = True

        ' Launcher.xml lives in the application's data folder; SaveIcons and GroupExport build
        ' paths the same way.
        Dim strPath As String = CommonFunctionCass.GetAppPath(AppConstClass.APP_NAME)
        Dim strFileName As String = strPath + "\" + "Launcher.xml"
        m_xmlDocLauncher = New Xml.XmlDocument
        ' With no resolver, loading the file does not fetch external DTDs or entities.
        m_xmlDocLauncher.XmlResolver = Nothing

        Dim xmlElmStart As Xml.XmlElement
        Dim xmlElmRoot As Xml.XmlElement
        ' On first run NewXml creates the root, and GroupAdd adds the default group and, through
        ' GroupChange, one centered blank icon; the file is first written from inside GroupAdd.
        If Not System.IO.File.Exists(strFileName) Then
            xmlElmRoot = XmlFunc.NewXml(m_xmlDocLauncher)
            xmlElmStart = Me.GroupAdd("")
            m_xmlElmGroupNow = xmlElmStart
        Else
            m_xmlDocLauncher.Load(strFileName)

            xmlElmRoot = m_xmlDocLauncher.DocumentElement

            ' GroupAdd shows the new group's blank icon itself, so only a loaded group is shown here.
            If xmlElmRoot.ChildNodes.Count = 0 Then
                xmlElmStart = Me.GroupAdd("")
            Else
                '最初のグループを読込
                xmlElmStart = CType(xmlElmRoot.ChildNodes(0), Xml.XmlElement)
                ' Only the first group is displayed at start; m_xmlElmGroupNow is set right after
                ' so later saves and new icons target it.
                Me.LoadIcons(xmlElmStart)
            End If

            m_xmlElmGroupNow = xmlElmStart
        End If

        ' The selector is created after the icons, so nothing that runs above may use
        ' m_frmGroupSelect.
        m_frmGroupSelect = New frmGroupSelect
        m_frmGroupSelect.Show(Me)
        m_frmGroupSelect.Location = New Point(My.Settings.frmGroupLeft, My.Settings.frmGroupTop)
        ' A zero or negative saved size, as on a first run, leaves the selector at its designed
        ' size.
        If 0 < My.Settings.frmGroupWidth AndAlso 0 < My.Settings.frmGroupHeight Then
            m_frmGroupSelect.Size = New Size(My.Settings.frmGroupWidth, My.Settings.frmGroupHeight)
        End If
        m_frmGroupSelect.tcGroup.SelectedIndex = My.Settings.frmGroupNo

        ' m_bVisibleGroupSelect was just set True, so this toggle hides the selector when the
        ' option is set.
        If My.Settings.GroupDlgNotShowFirst Then
            Me.VisibleGroupSelect()
        End If

        m_bGamePlaying = False
    End Sub

    Public Sub EndApp()
        Me.Close()
    End Sub

    Public Sub VisibleGroupSelect()
        m_bVisibleGroupSelect = Not m_bVisibleGroupSelect
        If m_bVisibleGroupSelect Then
            m_frmGroupSelect.Show()
        Else
            m_frmGroupSelect.Hide()
        End If
    End Sub

    ''' <summary>
    ''' 現在のアイコンをxmlに保存
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SaveIcons() As Boolean

        ' Returns True so callers such as GroupChange carry on during a game without overwriting
        ' stored positions with scattered ones.
        If m_bGamePlaying Then
            Return True
        End If

        Dim strPath As String = CommonFunctionCass.GetAppPath(AppConstClass.APP_NAME)

        ' Copies each form's current position into its own element; this is the only place icon
        ' moves reach the XML.
        For Each frm As frmIcon In m_listIcons
            frm.thisXmlElm.SetAttribute("Left", frm.Left)
            frm.thisXmlElm.SetAttribute("Top", frm.Top)
        Next

        Try
            m_xmlDocLauncher.Save(strPath & "\Launcher.xml")

            Return True
        Catch ex As Exception
            ' Any save error, such as a missing folder or locked file, is reported only as False;
            ' callers show the message.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 新しいグループを追加する
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GroupAdd(ByVal strNewGroupName As String) As Xml.XmlElement
        ' An empty name falls back to AppConstClass.NEW_GROUP_NAME; only zero length counts as
        ' empty here.
        If strNewGroupName.Length = 0 Then
            strNewGroupName = AppConstClass.NEW_GROUP_NAME
        End If

        Dim xmlAttr As Xml.XmlAttribute
        Dim xmlElmRoot As Xml.XmlElement = m_xmlDocLauncher.DocumentElement
        Dim xmlElm As Xml.XmlElement = m_xmlDocLauncher.CreateElement("Group")
        xmlAttr = m_xmlDocLauncher.CreateAttribute("Name")
        xmlAttr.Value = strNewGroupName
        xmlElm.Attributes.Append(xmlAttr)
        ' The new group is appended last, so its index among the root's children equals the old
        ' group count.
        xmlElmRoot.AppendChild(xmlElm)

        'アイコンを作成して登録する
        GroupChange(xmlElm)

        Return xmlElm
    End Function

    Public Property Grade() As Integer
        Get
            Return m_nGrade
        End Get
        Set(ByVal value As Integer)
            m_nGrade = value
        End Set
    End Property

    Public ReadOnly Property listIcons()
        Get
            Return m_listIcons
        End Get
    End Property

    Public ReadOnly Property GamePlaying() As Boolean
        Get
            Return m_bGamePlaying
        End Get
    End Property

    ''' <summary>
    ''' グループの切り替えを行う。
    ''' </summary>
    ''' <param name="xmlElmGroupChange">現在のグループのXMLノード</param>
    ''' <remarks></remarks>
    Public Function GroupChange(ByVal xmlElmGroupChange As Xml.XmlElement) As Boolean
        ' Saving first writes back the positions of the group being left; on failure the old group
        ' stays displayed and current.
        If Not Me.SaveIcons() Then
            MsgBox("保存に失敗しました。", MsgBoxStyle.Critical, "エラー")
            Return False
        End If

        'いったんアイコン画面を消す
        Me.DisplayOffIconsAll()

        ' Must be set before NewIcon, because NewXmlElm appends the new icon's element to
        ' m_xmlElmGroupNow.
        m_xmlElmGroupNow = xmlElmGroupChange

        If m_xmlElmGroupNow.ChildNodes.Count = 0 Then
            Dim frm As frmIcon = Me.NewIcon(Nothing)
            ' Centres the blank icon in the working area, e.g. area 1920x1040 and icon 100x100
            ' give (910, 470).
            Dim p As New Point((My.Computer.Screen.WorkingArea.Width - frm.Width()) \ 2, (My.Computer.Screen.WorkingArea.Height - frm.Height()) \ 2)
            frm.Location = p

        Else
            Me.LoadIcons(m_xmlElmGroupNow)
        End If

        Return True
    End Function


    ''' <summary>
    ''' 現在表示してるグループの次のグループへ切り替える
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GroupNext()
        Dim n As Integer = m_frmGroupSelect.tcGroup.SelectedIndex

        ' Wraps past the last tab to the first, e.g. with 3 tabs index 2 goes to 0.
        n += 1
        If n > m_frmGroupSelect.tcGroup.TabCount - 1 Then
            n = 0
        End If

        m_frmGroupSelect.tcGroup.SelectedIndex = n
    End Sub

    ''' <summary>
    ''' 現在表示してるグループの前のグループへ切り替える
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GroupPrev()
        Dim n As Integer = m_frmGroupSelect.tcGroup.SelectedIndex

        n -= 1
        ' Wraps before the first tab to the last, e.g. with 3 tabs index 0 goes to 2.
        If n < 0 Then
            n = m_frmGroupSelect.tcGroup.TabCount - 1
        End If

        m_frmGroupSelect.tcGroup.SelectedIndex = n
    End Sub

    ''' <summary>
    ''' 最初のグループに切り替える
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GroupFirst()
        m_frmGroupSelect.tcGroup.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' 中央のグループに切り替える
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GroupMiddle()
        ' Integer division picks the lower middle: 4 tabs give index 1, 5 tabs give index 2.
        m_frmGroupSelect.tcGroup.SelectedIndex = (m_frmGroupSelect.tcGroup.TabCount - 1) \ 2
    End Sub

    Public Function GroupRename(ByVal strNameNew As String)
        ' Only a whitespace-only name is rejected; an accepted name is stored untrimmed and only
        ' in memory until the next SaveIcons.
        If strNameNew.Trim.Length = 0 Then
            MsgBox("空白文字だけで名前を付けられません", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "エラー")
            Return False
        Else
            m_xmlElmGroupNow.Attributes("Name").Value = strNameNew
            Return True
        End If
    End Function

    ''' <summary>
    ''' 全てのアイコンを非表示にする。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DisplayOffIconsAll()
        ' Closes the forms without saving positions; callers that need them kept must call
        ' SaveIcons first, as GroupChange does.
        For Each frm As frmIcon In m_listIcons
            frm.Close()
        Next

        m_listIcons.Clear()
    End Sub

    ''' <summary>
    ''' 現在のグループを削除する。
    ''' XMLドキュメントから除去し、アイコンを削除する。
    ''' 一着最後のグループは除去できない。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DeleteGroup() As Boolean
        Dim xmlElm As Xml.XmlElement = m_xmlDocLauncher.DocumentElement
        ' At least one group, and one tab, is kept at all times (groups past the Standard limit have
        ' no tab); False tells the caller that nothing was deleted.
        If xmlElm.ChildNodes.Count <= 1 OrElse m_frmGroupSelect.tcGroup.TabCount <= 1 Then
            ' 現在最後の1グループは削除禁止
            MsgBox("グループは最低1つ必要です。", MsgBoxStyle.Critical, "警告")
            Return False
        End If

        ' いったんアイコンを消去
        Me.DisplayOffIconsAll()

        xmlElm.RemoveChild(m_xmlElmGroupNow)
        ' After the current group is removed, the first remaining group becomes current; the tab
        ' selection is not changed here.
        m_xmlElmGroupNow = CType(xmlElm.ChildNodes(0), Xml.XmlElement)

        Me.LoadIcons(m_xmlElmGroupNow)
        Return True
    End Function

    ''' <summary>
    ''' 指定されたXMLエレメントに登録されてるアイコンを表示
    ''' </summary>
    ''' <param name="xmlElmGroup"></param>
    ''' <remarks></remarks>
    Public Sub LoadIcons(ByVal xmlElmGroup As Xml.XmlElement)
        ' Clears the list without closing forms, so callers close the old ones first, via
        ' DisplayOffIconsAll or because the list is still empty at Load.
        m_listIcons.Clear()

        ' Every child of a group must be an Icon element; any other node type fails the loop's
        ' cast.
        For Each xmlElm As Xml.XmlElement In xmlElmGroup.ChildNodes
            Dim frmIcon1 As New frmIcon
            frmIcon1.thisXmlElm = xmlElm
            frmIcon1.thisGUID = xmlElm.GetAttribute("GUID")
            frmIcon1.ProgramPath = xmlElm.GetAttribute("ProgramPath")
            frmIcon1.BGImagePath = xmlElm.GetAttribute("BGImagePath")
            m_listIcons.Add(frmIcon1)
            ' The form is shown before its position is set; Left and Top must hold whole numbers,
            ' since the implicit conversion of a missing attribute's empty string fails.
            frmIcon1.Show(Me)

            Dim nLeft, nTop As Integer

            nLeft = xmlElm.GetAttribute("Left")
            nTop = xmlElm.GetAttribute("Top")

            frmIcon1.Location = New Point(nLeft, nTop)
        Next
    End Sub

    ''' <summary>
    ''' 新しくアイコンを作成する。
    ''' 同時にxmlドキュメントにエレメント追加
    ''' </summary>
    ''' <remarks></remarks>
    Public Function NewIcon(ByVal frmBaseIcon As frmIcon) As frmIcon
        Dim frm As New frmIcon
        frm.ProgramPath = ""
        frm.BGImagePath = ""
        ' NewXmlElm appends the element to the current group and links it to the form, so the XML
        ' and m_listIcons stay in step.
        Dim xmlElm As Xml.XmlElement = NewXmlElm(frm)

        ' アイコンをベース・コピーする
        If Not frmBaseIcon Is Nothing Then
            '壁紙をコピー
            frm.pbxIcon.Image = frmBaseIcon.pbxIcon.Image
            frm.BGImagePath = frmBaseIcon.BGImagePath
            xmlElm.Attributes("BGImagePath").Value = frmBaseIcon.BGImagePath
        End If

        ' リストに追加
        m_listIcons.Add(frm)

        ' The form's location is left to the caller; the element's Left and Top hold centred
        ' values until the next SaveIcons.
        frm.Show(Me)
        Return frm
    End Function

    Private Function NewXmlElm(ByVal frm As frmIcon) As Xml.XmlElement
        Dim xmlAttr As Xml.XmlAttribute
        Dim xmlElm As Xml.XmlElement = m_xmlDocLauncher.CreateElement("Icon")

        ' GUID
        xmlAttr = m_xmlDocLauncher.CreateAttribute("GUID")
        ' A fresh GUID per icon is how MoveCluster and StickIcon tell the dragged icon from the
        ' others.
        Dim uuid As Guid = Guid.NewGuid
        xmlAttr.Value = uuid.ToString
        xmlElm.Attributes.Append(xmlAttr)

        ' ミニ・ランチャー
        xmlAttr = m_xmlDocLauncher.CreateAttribute("ProgramPath")
        xmlAttr.Value = ""
        xmlElm.Attributes.Append(xmlAttr)

        ' BackGroundImageの保存先
        xmlAttr = m_xmlDocLauncher.CreateAttribute("BGImagePath")
        xmlAttr.Value = ""
        xmlElm.Attributes.Append(xmlAttr)

        ' Left
        xmlAttr = m_xmlDocLauncher.CreateAttribute("Left")

        ' The form is not shown yet, so Width and Height are its designed size; e.g. width 1920
        ' and icon 100 give Left 910.
        xmlAttr.Value = (My.Computer.Screen.WorkingArea.Width - frm.Width()) \ 2
        xmlElm.Attributes.Append(xmlAttr)

        ' Top
        xmlAttr = m_xmlDocLauncher.CreateAttribute("Top")
        xmlAttr.Value = (My.Computer.Screen.WorkingArea.Height - frm.Height()) \ 2
        xmlElm.Attributes.Append(xmlAttr)

        'xmlElmを登録
        m_xmlElmGroupNow.AppendChild(xmlElm)

        frm.thisGUID = uuid.ToString
        frm.thisXmlElm = xmlElm

        Return xmlElm
    End Function

    Public ReadOnly Property xmlDocLauncher() As Xml.XmlDocument
        Get
            Return m_xmlDocLauncher
        End Get
    End Property

    ''' <summary>
    ''' グループを丸ごと移動する
    ''' </summary>
    ''' <param name="frmSender"> 移動の元となったフォーム。</param>
    ''' <remarks></remarks>
    Public Sub MoveCluster(ByVal frmSender As frmIcon, ByVal p As Point)
        ' Shifts every icon except the sender by the offset p, since the sender has already moved
        ' itself.
        For Each frm As frmIcon In m_listIcons
            If frmSender.thisGUID <> frm.thisGUID Then
                frm.Location = New Point(frm.Location.X + p.X, frm.Location.Y + p.Y)
            End If
        Next
    End Sub
    ''' <summary>
    ''' アイコンたちがぎゅっと入る囲いの範囲を返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ClusterArea() As Rectangle
        ' Sentinels far outside any screen so the first icon replaces them; with no icons the
        ' result is at (99999, 99999) with negative size.
        Dim ptLeftTop As New Point(99999, 99999)
        Dim ptRightBottom As New Point(-99999, -99999)
        For Each frm As frmIcon In m_listIcons
            If frm.Left < ptLeftTop.X Then
                ptLeftTop.X = frm.Left
            End If
            If frm.Top < ptLeftTop.Y Then
                ptLeftTop.Y = frm.Top
            End If
            If frm.Right > ptRightBottom.X Then
                ptRightBottom.X = frm.Right
            End If
            If frm.Bottom > ptRightBottom.Y Then
                ptRightBottom.Y = frm.Bottom
            End If
        Next

        ' E.g. icons spanning (10,20)-(110,120) and (200,50)-(300,150) give a rectangle at (10,20)
        ' sized 290x130.
        Return New Rectangle(ptLeftTop, New Size(ptRightBottom.X - ptLeftTop.X, ptRightBottom.Y - ptLeftTop.Y))
    End Function

    Public Sub StickIcon(ByVal frmSender As frmIcon)
        ' A tested edge counts as touching when it lies from 20 px inside to 20 px outside the
        ' matching edge of the sender.
        Dim nStickMarginIn As Integer = 20  'くっつくつもりで近くに置いたよう
        Dim nStickMarginOut As Integer = 20 'くっつくつもりで遠くに置いたよう

        For Each frm As frmIcon In m_listIcons
            If frmSender.thisGUID <> frm.thisGUID Then
                Dim nEdgeCenterX, nEdgeCenterY As Integer
                ' The middle of the edge of frm being tested; here its bottom edge.
                nEdgeCenterX = frm.Location.X + frm.Width \ 2
                nEdgeCenterY = frm.Location.Y + frm.Height

                ' frmSenderの上辺とfrmの下辺が接近
                If frmSender.Location.X <= nEdgeCenterX AndAlso frmSender.Location.X + frmSender.Width >= nEdgeCenterX Then
                    ' E.g. sender at (300,300) sized 100x100 and frm at (310,185) sized 100x100:
                    ' bottom midpoint (360,285) falls within 280..320 and 300..400, so frm snaps
                    ' to (300,200).
                    If frmSender.Location.Y - nStickMarginOut <= nEdgeCenterY AndAlso frmSender.Location.Y + nStickMarginIn >= nEdgeCenterY Then
                        frm.Location = New Point(frmSender.Location.X, frmSender.Location.Y - frm.Height)
                    End If
                End If

                ' Each check recomputes from frm's current location, so a snap made by an earlier
                ' check feeds the later ones.
                nEdgeCenterX = frm.Location.X + frm.Width \ 2
                nEdgeCenterY = frm.Location.Y
                ' frmSenderの下辺とfrmの上辺が接近
                If frmSender.Location.X <= nEdgeCenterX AndAlso frmSender.Location.X + frmSender.Width >= nEdgeCenterX Then
                    If frmSender.Location.Y + frmSender.Height - nStickMarginIn <= nEdgeCenterY AndAlso frmSender.Location.Y + frmSender.Height + nStickMarginOut >= nEdgeCenterY Then
                        ' The offset uses frm.Height, not the sender's, so frm sits exactly on the
                        ' sender's bottom edge only when both are the same height.
                        frm.Location = New Point(frmSender.Location.X, frmSender.Location.Y + frm.Height)
                    End If
                End If

                nEdgeCenterX = frm.Location.X + frm.Width
                nEdgeCenterY = frm.Location.Y + frm.Height \ 2
                ' frmSenderの左辺とfrmの右辺が接近
                If frmSender.Location.X - nStickMarginOut <= nEdgeCenterX AndAlso frmSender.Location.X + nStickMarginIn >= nEdgeCenterX Then
                    If frmSender.Location.Y <= nEdgeCenterY AndAlso frmSender.Location.Y + frmSender.Height >= nEdgeCenterY Then
                        frm.Location = New Point(frmSender.Location.X - frm.Width, frmSender.Location.Y)
                    End If
                End If

                nEdgeCenterX = frm.Location.X
                nEdgeCenterY = frm.Location.Y + frm.Height \ 2
                ' frmSenderの右辺とfrmの左辺が接近
                If frmSender.Location.X + frmSender.Width - nStickMarginIn <= nEdgeCenterX AndAlso frmSender.Location.X + frmSender.Width + nStickMarginOut >= nEdgeCenterX Then
                    If frmSender.Location.Y <= nEdgeCenterY AndAlso frmSender.Location.Y + frmSender.Height >= nEdgeCenterY Then
                        ' Likewise uses frm.Width, so the placement matches the sender's right
                        ' edge only for equal widths.
                        frm.Location = New Point(frmSender.Location.X + frm.Width, frmSender.Location.Y)
                    End If
                End If
            End If
        Next
    End Sub

    Public Function SearchIcon(ByVal nLeft As Integer, ByVal nTop As Integer) As frmIcon
        For Each frm As frmIcon In m_listIcons
            ' Only an exact top-left match counts; the first match in list order is returned, or
            ' Nothing if none.
            If frm.Left = nLeft AndAlso frm.Top = nTop Then
                Return frm
            End If
        Next

        Return Nothing
    End Function

    Public Sub DeleteIcon(ByVal frmDel As frmIcon)
        ' Removes the element from whichever group holds it; the change reaches the file only at
        ' the next SaveIcons.
        frmDel.thisXmlElm.ParentNode.RemoveChild(frmDel.thisXmlElm)
        Dim bExist As Boolean = False

        Dim frmTarget As frmIcon
        For Each frm As frmIcon In m_listIcons
            If frm Is frmDel Then
                bExist = True
                frmTarget = frm
                Exit For
            End If
        Next

        ' The form is closed whether or not it was in the list, so deleting an icon from another
        ' group still closes it.
        If bExist Then
            m_listIcons.Remove(frmTarget)
        End If

        frmDel.Close()
    End Sub

    Public Sub CrackGroup()
        '壊し始める
        Dim nX As Integer = My.Computer.Screen.WorkingArea.Width - 52
        Dim nY As Integer = My.Computer.Screen.WorkingArea.Height - 52

        Dim rnd As New Random
        Dim nNextX, nNextY As Integer
        For Each frm As frmIcon In m_listIcons
            nNextX = rnd.Next(nX)
            nNextY = rnd.Next(nY)

            frm.Left = nNextX
            frm.Top = nNextY
        Next
    End Sub

    Public Sub PlayGame()
        ' Set first so any save triggered while the game runs leaves the stored positions alone.
        m_bGamePlaying = True

        If m_bVisibleGroupSelect Then
            VisibleGroupSelect()
        End If
        Dim rnd As New Random
        For Each frm As frmIcon In m_listIcons
            frm.InitGame()
            frm.GameMotionKind = rnd.Next(4)
            ' Motion kind 3 (beetle) needs three hits; kinds 0 to 2 need one.
            If 3 = frm.GameMotionKind Then
                frm.GameHitCount = 3
            Else
                frm.GameHitCount = 1
            End If
        Next
        Me.CrackGroup()

        ' Every 500 ms Timer1_Tick moves each live icon once.
        Timer1.Interval = 500
        Timer1.Start()

        Dim frmGameTimer As New frmGame
        frmGameTimer.Show(Me)
    End Sub

    ''' <summary>
    ''' サンプル画像画面を表示する。閉じられていれば作り直す。
    ''' </summary>
    Public Sub ShowBGISelecter()
        ' Recreated when never made or already closed, since a closed form is disposed and cannot
        ' be shown again.
        If m_frmBGISelecter Is Nothing OrElse m_frmBGISelecter.IsDisposed Then
            m_frmBGISelecter = New frmBGISelecter
        End If
        m_frmBGISelecter.Show(Me)
    End Sub

    Private Sub frmToyLauncher_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' ウィンドウとは無縁な存在なので
        ' アイコンの移動量を計測できるように
        ' 見えなくしておく
        Me.Hide()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        '時間になったらすべてのミニランチャーを動かす
        Dim rnd As New Random
        ' Stays True only when every icon is dead, so an empty list completes the game on the
        ' first tick.
        Dim bGameComplete As Boolean = True
        For Each frm As frmIcon In m_listIcons
            If Not frm.GameDead Then
                bGameComplete = False
                Select Case frm.GameMotionKind
                    Case 0
                        mosquito(frm, rnd)
                    Case 1
                        caterpillar(frm, rnd)
                    Case 2
                        grasshopper(frm, rnd)
                    Case 3
                        beetle(frm, rnd)
                    Case Else
                        mosquito(frm, rnd)
                End Select
            Else
                ' Dead icons are pinned to their ReservedLocation on every tick.
                frm.Location = frm.ReservedLocation
            End If
        Next

        If bGameComplete Then
            'ゲーム完了
            Timer1.Stop()
            m_bGamePlaying = False
            MsgBox("Game Completed !", MsgBoxStyle.Information, "ゲーム")
        End If 
    End Sub

    Private Sub mosquito(ByVal frm As frmIcon, ByVal rnd As Random)
        '蚊様の動き
        Dim nX As Integer, nY As Integer

        '周りのどこかに移動
        Dim nMove As Integer = rnd.Next(-100, 100)
        nX = nMove + frm.Left
        nMove = rnd.Next(-100, 100)
        nY = nMove + frm.Top

        ' Wraps the icon: e.g. width 1920, icon 100 and nX 1850 give 1950 > 1920, so nX becomes 0.
        If nX + frm.Width > My.Computer.Screen.WorkingArea.Width Then
            nX = 0
        End If

        If nX < 0 Then
            ' A negative x jumps to the right edge itself, past the visible area; on the next tick
            ' the right-edge check usually sends it back to 0.
            nX = My.Computer.Screen.WorkingArea.Width
        End If

        If nY + frm.Height > My.Computer.Screen.WorkingArea.Height Then
            nY = 0
        End If

        If nY < 0 Then
            nY = My.Computer.Screen.WorkingArea.Height
        End If

        '表示画面内に収まる
        frm.Location = New Point(nX, nY)
    End Sub

    Private Sub grasshopper(ByVal frm As frmIcon, ByVal rnd As Random)
        '飛蝗様の動き
        '１／２の確率で飛ぶ
        If 0 = rnd.Next(2) Then
            '飛ばない
            Return
        End If

        'ランダにどこかに飛ぶ
        Dim nX As Integer = rnd.Next(My.Computer.Screen.WorkingArea.Width - frm.Width)
        Dim nY As Integer = rnd.Next(My.Computer.Screen.WorkingArea.Height - frm.Height)

        '表示位置に移動
        frm.Location = New Point(nX, nY)
    End Sub

    Private Sub caterpillar(ByVal frm As frmIcon, ByVal rnd As Random)
        '芋虫様の動き

        '現在位置を保存
        Dim nX As Integer = frm.Left
        Dim nY As Integer = frm.Top

        'ランダムで前後左右のどこか1マス移動
        Select Case rnd.Next(4)
            Case 0  '上へ
                nY -= frm.Height
            Case 1  '右へ
                nX += frm.Width
            Case 2  '下へ
                nY += frm.Height
            Case 3  '左へ
                nX -= frm.Width
        End Select

        If nX + frm.Width > My.Computer.Screen.WorkingArea.Width Then
            nX = 0
        End If

        If nX < 0 Then
            nX = My.Computer.Screen.WorkingArea.Width
        End If

        If nY + frm.Height > My.Computer.Screen.WorkingArea.Height Then
            nY = 0
        End If

        If nY < 0 Then
            nY = My.Computer.Screen.WorkingArea.Height
        End If

        '表示位置に移動
        frm.Location = New Point(nX, nY)
    End Sub

    Private Sub beetle(ByVal frm As frmIcon, ByVal rnd As Random)
        '甲虫様の動き

        Dim nMove As Integer = rnd.Next(-50, 50)
        Dim nX As Integer = nMove + frm.Left
        nMove = rnd.Next(-50, 50)
        Dim nY As Integer = nMove + frm.Top

        If nX + frm.Width > My.Computer.Screen.WorkingArea.Width Then
            nX = 0
        End If

        If nX < 0 Then
            nX = My.Computer.Screen.WorkingArea.Width
        End If

        If nY + frm.Height > My.Computer.Screen.WorkingArea.Height Then
            nY = 0
        End If

        If nY < 0 Then
            nY = My.Computer.Screen.WorkingArea.Height
        End If

        '表示位置に移動
        frm.Location = New Point(nX, nY)
    End Sub

    Public Sub ShowOptionDialog()
        Dim frm As New frmOption
        If frm.ShowDialog(Me) = DialogResult.OK Then
            ' At start a True value hides the group selector.
            My.Settings.GroupDlgNotShowFirst = frm.ckbxGroupDlgNotShowFirst.Checked
            ' Stores the character code of the selected item's first character as the hot key;
            ' Load registers it on the next start.
            My.Settings.HotKey = Asc(frm.cmbxHotKey.Items.Item(frm.cmbxHotKey.SelectedIndex))
            My.Settings.Save()
        End If
    End Sub

    Public Sub GroupExport(ByVal strFileName As String)

        Dim xmlDoc As New Xml.XmlDocument
        Dim xmlElmNewRoot As Xml.XmlElement = XmlFunc.NewXml(xmlDoc)
        ' Deep import copies the current group with all its icons; Left and Top are as of the last
        ' SaveIcons, not the live positions.
        Dim xmlElmGroup As Xml.XmlElement = CType(xmlDoc.ImportNode(m_xmlElmGroupNow, True), Xml.XmlElement)
        xmlElmNewRoot.AppendChild(xmlElmGroup)

        Try
            xmlDoc.Save(strFileName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "エラー")
            Return
        End Try

        MsgBox("Export完了", MsgBoxStyle.Information, "情報")
    End Sub

    Public Function GroupImport(ByVal strFileName As String) As Xml.XmlElement
        Dim xmlElmGroup As Xml.XmlElement = Nothing

        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(strFileName)
            Dim xmlElmRoot As Xml.XmlElement = xmlDoc.DocumentElement
            ' Only the first child of the imported file's root is taken, matching the single group
            ' that GroupExport writes.
            xmlElmGroup = CType(m_xmlDocLauncher.ImportNode(xmlElmRoot.ChildNodes(0), True), Xml.XmlElement)

            Dim xmlElm As Xml.XmlElement = m_xmlDocLauncher.DocumentElement
            ' The imported group is appended as a new last group and is not saved to disk until
            ' the next SaveIcons.
            xmlElm.AppendChild(xmlElmGroup)

            Dim xmlElmIcon As Xml.XmlElement
            For Each xmlElmIcon In xmlElmGroup.ChildNodes
                ' Paths that do not exist on this machine are cleared; an empty path also fails
                ' File.Exists and stays empty.
                If Not System.IO.File.Exists(xmlElmIcon.GetAttribute("ProgramPath")) Then
                    xmlElmIcon.Attributes("ProgramPath").Value = ""
                End If
                If Not System.IO.File.Exists(xmlElmIcon.GetAttribute("BGImagePath")) Then
                    xmlElmIcon.Attributes("BGImagePath").Value = ""
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "エラー")
            ' Any load or parse error is reported here and Nothing returned, so callers must check
            ' for Nothing.
            Return Nothing
        End Try

        Return xmlElmGroup
    End Function

    Public Sub GroupReload()
        ' Rebuilds the icons from the XML only, so moves made since the last SaveIcons are
        ' dropped.
        Me.DisplayOffIconsAll()

        Me.LoadIcons(m_xmlElmGroupNow)
    End Sub
End Class
