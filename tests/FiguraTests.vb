Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports WindowsApplication1

''' <summary>
''' Each picture is saved or copied from the state that Reiniciar sets.
''' </summary>
Public Class FiguraTests

    <Theory>
    <InlineData(3, "figura.png")>
    <InlineData(5, "todos.png")>
    Sub PictureIsSavedAsPng(ByVal Filtro As Integer, ByVal Nome As String)
        ' Filter 3 is PNG; under filter 5, All files, the extension typed gives the format.
        File.Delete(Temp(Nome))
        ' Save Picture As shows a modal dialog; the timer, ticking in that dialog's loop, sets the
        ' name and filter and closes it with OK.
        NaJanela(Sub()
                     Reiniciar()
                     Dim Fechar As New Timer With {.Interval = 300, .Enabled = True}
                     AddHandler Fechar.Tick, Sub()
                                                 For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                     If Janela.Modal Then
                                                         F.SaveFileDialog1.FileName = Temp(Nome)
                                                         F.SaveFileDialog1.FilterIndex = Filtro
                                                         Janela.DialogResult = DialogResult.OK
                                                     End If
                                                 Next
                                             End Sub
                     F.SavePictureAsToolStripMenuItem.PerformClick()
                     Fechar.Dispose()
                 End Sub)
        ' The saved file must read back as PNG whatever its extension or filter, and be 590 pixels
        ' wide, twice the centre of 295 used in GiroTests.
        Using Figura = Drawing.Image.FromFile(Temp(Nome))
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
                     ' Both the ordinary copy and the 300 dpi copy must leave an image on the
                     ' clipboard.
                     F.CopyPictureToolStripMenuItem.PerformClick()
                     Assert.True(Clipboard.ContainsImage())
                     Clipboard.Clear()
                     F.CopyHighResolution300DpiToolStripMenuItem.PerformClick()
                     Assert.True(Clipboard.ContainsImage())
                     ' The high-resolution bitmap is 1772 pixels wide, and atom 1 is back at
                     ' radius 22 afterwards, so the enlarged drawing does not leave the screen
                     ' sizes changed.
                     Assert.Equal(1772, CpyHRBitmap.Width)
                     Assert.Equal(22, Rad(1))
                 End Sub)
    End Sub

End Class
