Imports Xunit
Imports WindowsApplication1

Public Class InicioTests

    <Fact>
    Sub StartLoadsBuiltInStructureDrawnAndTabled()
        NaJanela(Sub()
                     ' A new default instance loads again, whatever the other tests did.
                     F.Close()
                     F.Show()
                     Assert.Equal(47, NAtom)
                     ' The load also fills Form2's tables: 47 atom rows, the first of them a C,
                     ' and 126 rows in the second table.
                     Dim T = Global.WindowsApplication1.My.MyProject.Forms.Form2
                     Assert.Equal(47, T.DataGridView1.Rows.Count)
                     Assert.Equal("C", T.DataGridView1.Rows(0).Cells(1).Value)
                     Assert.Equal(126, T.DataGridView2.Rows.Count)
                     Dim Fundo = F.PictureBox1.BackColor.ToArgb()
                     Dim Desenhados = 0
                     ' Sampling every fifth pixel in each direction, more than 500 samples that
                     ' differ from the background show that the structure itself was drawn.
                     For x = 0 To MainBitmap.Width - 1 Step 5
                         For y = 0 To MainBitmap.Height - 1 Step 5
                             If MainBitmap.GetPixel(x, y).ToArgb() <> Fundo Then Desenhados += 1
                         Next
                     Next
                     Assert.True(Desenhados > 500, "pixels drawn: " & Desenhados)
                 End Sub)
    End Sub

End Class
