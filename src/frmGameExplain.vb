''' <summary>
''' ミニゲームの説明ダイアログ。OKでゲームを開始する。
''' </summary>
Public Class frmGameExplain
End Class
