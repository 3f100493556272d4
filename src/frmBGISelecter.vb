''' <summary>
''' Lists every .gif under the application's Img folder and its subfolders as large icons, and lets
''' the user drag selected entries out as a file drop. Load fills the list through AddImageFiles,
''' which passes each path to DisplayBGIIcon. Each item keeps its full path in the second subitem,
''' and ItemDrag reads that subitem back to build the dropped file list. Images in ImageList1 are
''' keyed by full path.
''' </summary>
Public Class frmBGISelecter

    '初期化
    Private Sub frmBGISelecter_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lvBGI.View = View.LargeIcon
        lvBGI.Columns.Add("Name")
        lvBGI.Columns.Add("Path")

        AddImageFiles()
    End Sub

    Private Sub AddImageFiles()

        Dim strApplicationPath As String = CommonFunctionCass.GetAppPath(AppConstClass.APP_NAME)
        Dim strImgPath As String = IO.Path.Combine(strApplicationPath, "Img")
        ' GetFiles throws if the Img folder does not exist, so the list stays empty.
        Dim strFiles() As String = IO.Directory.GetFiles(strImgPath, "*.gif", IO.SearchOption.AllDirectories)
        
        For Each strImgFile As String In strFiles
            DisplayBGIIcon(strImgFile)
        Next
    End Sub

    Public Sub DisplayBGIIcon(strFilePath As String)
        Dim strImageKey As String

        ' A missing file gets the NoImage key in place of its path, and no image is loaded for it.
        If (Not IO.File.Exists(strFilePath)) Then
            strImageKey = "NoImage"
        Else
            strImageKey = strFilePath
        End If

        Dim strShortFileName As String = System.IO.Path.GetFileName(strFilePath)


        If IO.File.Exists(strFilePath) Then
            ' A path already in the list reuses its image, but another list item is still added
            ' for it.
            If Not Me.ImageList1.Images.ContainsKey(strFilePath) Then
                ' The list keeps a copy, so the file is closed again.
                Using bmp As New Bitmap(strFilePath)
                    Me.ImageList1.Images.Add(strFilePath, New Bitmap(bmp))
                End Using
            End If
        End If

        Dim lvi As ListViewItem
        lvi = Me.lvBGI.Items.Add(strShortFileName, strImageKey)

        ' ItemDrag relies on this subitem, index 1, holding the full path.
        lvi.SubItems.Add(strFilePath)

    End Sub

    Private Sub lvBGI_ItemDrag(sender As System.Object, e As System.Windows.Forms.ItemDragEventArgs) Handles lvBGI.ItemDrag

        ' Only drags with the left button start a file drop.
        If (e.Button And System.Windows.Forms.MouseButtons.Left) <> System.Windows.Forms.MouseButtons.Left Then
            Return
        End If

        If 0 < Me.lvBGI.SelectedItems.Count Then

            Dim strFiles(lvBGI.SelectedItems.Count - 1) As String
            Dim nLoop As Int32 = 0
            For Each lvi As ListViewItem In Me.lvBGI.SelectedItems

                strFiles(nLoop) = lvi.SubItems.Item(1).Text()
                nLoop = nLoop + 1
            Next

            Dim obj As New System.Windows.Forms.DataObject(System.Windows.Forms.DataFormats.FileDrop, strFiles)
            ' Allowing all effects lets the drop target choose between copy, move and link.
            Me.lvBGI.DoDragDrop(obj, System.Windows.Forms.DragDropEffects.All)
        End If

    End Sub
End Class
