Imports System.Reflection
Imports System.IO


Public Class frmAbout

    Private m_frmToyLauncher As frmToyLauncher
    Public WriteOnly Property ToyLauncher As frmToyLauncher
        Set(ByVal value As frmToyLauncher)
            m_frmToyLauncher = value
        End Set
    End Property

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strAppTitle As String
        ' Application title
        If My.Application.Info.Title <> "" Then
            strAppTitle = My.Application.Info.Title
        Else
            strAppTitle = System.IO.Path.GetFileNameWithoutExtension( _
                 My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("バージョン情報 {0}", strAppTitle)
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = String.Format("バージョン {0}", My.Application.Info.Version.ToString)

        ' A NullReferenceException is raised here if ToyLauncher was never assigned.
        Dim gard As Int32 = Me.m_frmToyLauncher.Grade
        lblGrade.Text = String.Format("グレード {0}", AppConstClass.ToGradeName(gard))
        ' At the professional grade there is nothing left to upgrade, so the button is hidden.
        If gard = AppConstClass.GRADE_PROFESSIONAL Then
            btnUpgrade.Visible = False
        End If

        LabelCopyright.Text = My.Application.Info.Copyright
    End Sub

    '--Click Do Close
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub lblURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblURL.Click
        Try
            ' The label text is handed to the shell, so it opens in whatever program is registered
            ' for it; any failure shows the text in a message instead.
            System.Diagnostics.Process.Start(Me.lblURL.Text)
        Catch ex As Exception
            MsgBox("起動に失敗しました。" & vbCrLf & Me.lblURL.Text)
        End Try
    End Sub

    Private Sub lblURLHelp_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblURLHelp.LinkClicked
        Try
            System.Diagnostics.Process.Start(Me.lblURLHelp.Text)
        Catch ex As Exception
            MsgBox("起動に失敗しました。" & vbCrLf & Me.lblURLHelp.Text)
        End Try

    End Sub

    '--アップグレードボタンを押したときの処理
    Private Sub btnUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpgrade.Click
        Dim sUserEnter As String = InputBox("パスワードを入力してください。")
        Dim sCorrectpassword As String = AppConstClass.CorrectPassword()
        If sUserEnter = sCorrectpassword Then '入力したパスワード正しいなら
            ' The upgrade is persisted before the launcher's grade changes, and the label and
            ' button are then refreshed the same way Load does it.
            AppConstClass.SaveUpgradedEnvironment()
            '--グレードをアップグレードする
            Me.m_frmToyLauncher.Grade = AppConstClass.GRADE_PROFESSIONAL
            Dim gard As Int32 = Me.m_frmToyLauncher.Grade
            lblGrade.Text = String.Format("グレード {0}", AppConstClass.ToGradeName(gard))

            If gard = AppConstClass.GRADE_PROFESSIONAL Then
                btnUpgrade.Visible = False
            End If

            '--Msgbox表示する
            MsgBox("アップグレードしました。", MsgBoxStyle.Information, "アップグレード成功")

        Else '入力したパスワード間違える場合
            '--グレードはアップグレードしません
            Me.m_frmToyLauncher.Grade = AppConstClass.GRADE_STANDARD

            'MsgBox表示する
            MsgBox("パスワードが違います。", MsgBoxStyle.Critical, "警告")


        End If

    End Sub
End Class
