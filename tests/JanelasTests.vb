Imports System.Windows.Forms
Imports Xunit
Imports WindowsApplication1

Public Class JanelasTests

    ''' <summary>
    ''' Returns the application's My.Forms collection, so Form2, Form3, Form4 and AboutBox1 here are
    ''' the same default instances that the application's own menu items and buttons open.
    ''' </summary>
    Private ReadOnly Property Forms As WindowsApplication1.My.MyProject.MyForms
        Get
            Return WindowsApplication1.My.MyProject.Forms
        End Get
    End Property

    <Fact>
    Sub TablesButtonShowsSubstituentsAndDihedrals()
        NaJanela(Sub()
                     Reiniciar()
                     F.ToolStripButton1.PerformClick()
                     Assert.True(Forms.Form2.Visible)
                     Assert.Equal("2,  6,  7,  14", CStr(Forms.Form2.DataGridView1.Rows(0).Cells(3).Value).Trim())
                     ' DataGridView2 must have exactly one row for each of the ntda entries read
                     ' from the loaded structure.
                     Assert.Equal(CInt(Campo("ntda")), Forms.Form2.DataGridView2.Rows.Count)
                     Forms.Form2.Close()
                     Assert.False(Forms.Form2.Visible)
                     ' The menu item has to show Form2 again after the Close above, and this time
                     ' DataGridView1 holds 47 rows.
                     F.ShowDihedralAnglesAndSubstituentsTablesToolStripMenuItem.PerformClick()
                     Assert.Equal(47, Forms.Form2.DataGridView1.Rows.Count)
                     Forms.Form2.Hide()
                 End Sub)
    End Sub

    <Fact>
    Sub NewOxygenColourIsStoredAndDrawn()
        Dim Nova = RGB(10, 200, 30)
        NaJanela(Sub()
                     Reiniciar()
                     F.ColorizeToolStripMenuItem.PerformClick()
                     ' Checking for zero pixels first proves that the later count comes from the
                     ' colour change, not from an earlier drawing.
                     Assert.Equal(0, Pintados(Nova))
                     ' Index 3 is the oxygen slot: the change must reach both ColNE(3) and
                     ' ColOxygen, and more than 20 pixels must then be redrawn in the new colour.
                     Forms.Form3.MudarCor(3, Nova)
                     Assert.Equal(Nova, ColNE(3))
                     Assert.Equal(Nova, ColOxygen)
                     Assert.True(Pintados(Nova) > 20)
                     Forms.Form3.Close()
                 End Sub)
    End Sub

    ''' <summary>
    ''' Counts the pixels of MainBitmap that exactly match Cor. RGB packs red into the low byte, so
    ''' FromOle is needed to read it. The function's own name is the counter, and it starts at 0.
    ''' </summary>
    Private Function Pintados(ByVal Cor As Integer) As Integer
        Dim Argb = Drawing.ColorTranslator.FromOle(Cor).ToArgb()
        For x = 0 To MainBitmap.Width - 1
            For y = 0 To MainBitmap.Height - 1
                If MainBitmap.GetPixel(x, y).ToArgb() = Argb Then Pintados += 1
            Next
        Next
    End Function

    <Fact>
    Sub ChosenAtomsBlinkUntilStopped()
        NaJanela(Sub()
                     Reiniciar()
                     ' The same button both starts and stops blinking, and its caption switches to
                     ' "Stop Blinking" while the atoms blink.
                     F.ToolStripButton27.PerformClick()
                     Assert.Equal("Stop Blinking", F.ToolStripButton27.Text)
                     ' Atoms 21 and 16 must first both show image 17, then atom 21 must go back to
                     ' 14. Seeing both states proves the timer alternates them.
                     Esperar(Function() ImgDatIndex(21) = 17 And ImgDatIndex(16) = 17)
                     Esperar(Function() ImgDatIndex(21) = 14)
                     F.ToolStripButton27.PerformClick()
                     Assert.False(F.Timer5.Enabled)
                     Assert.Equal(14, ImgDatIndex(21)) : Assert.Equal(14, ImgDatIndex(16))
                 End Sub)
    End Sub

    ''' <summary>
    ''' Polls Condicao for up to five seconds. DoEvents pumps the message loop so that form timers
    ''' can tick between checks 20 ms apart. The final Assert fails the test if the time ran out.
    ''' </summary>
    Private Sub Esperar(ByVal Condicao As Func(Of Boolean))
        Dim Fim = Now.AddSeconds(5)
        While Not Condicao() And Now < Fim
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(Condicao())
    End Sub

    <Fact>
    Sub ChooseAtomsKeepsNumbersOfTheStructure()
        NaJanela(Sub()
                     Reiniciar()
                     F.ChooseIndividualAtomsToBeMarkedBlinkingToolStripMenuItem.PerformClick()
                     ' 99 is not an atom number of the structure, so only 16 and 3 are kept, in
                     ' the order typed, from index 1.
                     Forms.Form4.TextBox1.Text = "16, 99, 3"
                     Forms.Form4.Button1.PerformClick()
                     Assert.Equal(2, NAtomBlink)
                     Assert.Equal(16, AtomBlink(1)) : Assert.Equal(3, AtomBlink(2))
                 End Sub)
    End Sub

    <Fact>
    Sub AboutShowsTitleVersionAndDescription()
        NaJanela(Sub()
                     F.AboutToolStripMenuItem.PerformClick()
                     Assert.Equal("Molecule Viewer", Forms.AboutBox1.LabelProductName.Text)
                     Assert.Equal("Version 1.0.0.0", Forms.AboutBox1.LabelVersion.Text)
                     Assert.StartsWith("Opens, draws", Forms.AboutBox1.TextBoxDescription.Text)
                     Forms.AboutBox1.Close()
                 End Sub)
    End Sub

End Class
