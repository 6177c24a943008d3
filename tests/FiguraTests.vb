Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports WindowsApplication1

Public Class FiguraTests

    <Fact>
    Sub PictureIsSavedAsPng()
        File.Delete(Temp("figura.png"))
        NaJanela(Sub()
                     Reiniciar()
                     Dim Fechar As New Timer With {.Interval = 300, .Enabled = True}
                     AddHandler Fechar.Tick, Sub()
                                                 For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                     If Janela.Modal Then
                                                         F.SaveFileDialog1.FileName = Temp("figura.png")
                                                         F.SaveFileDialog1.FilterIndex = 3
                                                         Janela.DialogResult = DialogResult.OK
                                                     End If
                                                 Next
                                             End Sub
                     F.SavePictureAsToolStripMenuItem.PerformClick()
                     Fechar.Dispose()
                 End Sub)
        Using Figura = Drawing.Image.FromFile(Temp("figura.png"))
            Assert.Equal(Drawing.Imaging.ImageFormat.Png.Guid, Figura.RawFormat.Guid)
            Assert.Equal(590, Figura.Width)
        End Using
    End Sub

    <Fact>
    Sub PictureAndHighResolutionPictureReachClipboard()
        NaJanela(Sub()
                     Reiniciar()
                     ' Mono hands no image back from its clipboard, only that it holds one.
                     Clipboard.Clear()
                     Assert.False(Clipboard.ContainsImage())
                     F.CopyPictureToolStripMenuItem.PerformClick()
                     Assert.True(Clipboard.ContainsImage())
                     Clipboard.Clear()
                     F.CopyHighResolution300DpiToolStripMenuItem.PerformClick()
                     Assert.True(Clipboard.ContainsImage())
                     Assert.Equal(1772, CpyHRBitmap.Width)
                     Assert.Equal(22, Rad(1))
                 End Sub)
    End Sub

End Class
