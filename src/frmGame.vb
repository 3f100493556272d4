''' <summary>
''' Counts elapsed seconds. Start resets the counter and runs a 1000 ms timer whose ticks increment
''' it and show it. Stop halts the timer but keeps the shown value.
''' </summary>
Public Class frmGame
    Private m_nCount As Integer


    Private Sub frmGame_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The integer is converted implicitly to the text "0".
        Me.lblElapse.Text = 0

    End Sub

    Private Sub btnStart_Click(sender As System.Object, e As System.EventArgs) Handles btnStart.Click
        m_nCount = 0
        Timer1.Interval = 1000
        Timer1.Start()

    End Sub

    Private Sub btnStop_Click(sender As System.Object, e As System.EventArgs) Handles btnStop.Click
        Timer1.Stop()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        m_nCount = m_nCount + 1

        Me.lblElapse.Text = m_nCount
    End Sub
End Class
