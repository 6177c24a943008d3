Public Class Form4

    ''' <summary>
    ''' The typed atom numbers become AtomBlink(1 To NAtomBlink); numbers outside 1 to NAtom are
    ''' ignored.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Numero As Integer

        NAtomBlink = 0
        ReDim AtomBlink(NAtom)
        For Each Parte As String In TextBox1.Text.Split(","c, " "c, ";"c)
            Numero = Val(Parte)
            If Numero >= 1 And Numero <= NAtom And NAtomBlink < NAtom Then
                NAtomBlink = NAtomBlink + 1
                AtomBlink(NAtomBlink) = Numero
            End If
        Next
        Close()
    End Sub

End Class
