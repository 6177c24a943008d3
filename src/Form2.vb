Public Class Form2

    ''' <summary>
    ''' The tables are filled once for each structure, so closing the window only hides it and the
    ''' default instance keeps them.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    ''' <summary>
    ''' ListBox4 takes some thousand lines for each structure. Drawn here, its lines are not all
    ''' measured again at each one added, which under Mono kept a load busy for many seconds.
    ''' </summary>
    Private Sub ListBox4_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox4.DrawItem
        e.DrawBackground()
        If e.Index >= 0 Then TextRenderer.DrawText(e.Graphics, CStr(ListBox4.Items(e.Index)), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left)
    End Sub

End Class
