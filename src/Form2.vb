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

End Class
