Imports System.Windows.Forms
Imports Xunit
Imports WindowsApplication1

''' <summary>
''' Drawing is compared through Retrato, a hash of every third pixel in each direction, so a changed
''' picture almost always gives a different number and an identical picture always gives the same
''' one.
''' </summary>
Public Class ExibicaoTests

    <Fact>
    Sub DisplayModesSetTheirFlagsAndRedraw()
        NaJanela(Sub()
                     Reiniciar()
                     Dim Antes = Retrato()
                     ' Each of the four display modes must check its own menu item and draw
                     ' something different from the mode before it.
                     For Each Modo In {F.BondsOnlyToolStripMenuItem, F.NumbersAndBondsToolStripMenuItem, F.SymbolsAndBondsToolStripMenuItem1, F.ShowAtomsToolStripMenuItem}
                         Modo.PerformClick()
                         Assert.True(Modo.Checked)
                         Dim Agora = Retrato()
                         Assert.NotEqual(Antes, Agora)
                         Antes = Agora
                     Next
                     ' After the last mode, ShowAtoms, ShowAt is the only one of these three flags
                     ' that is set.
                     Assert.Equal({True, False, False}, {Campo("ShowAt"), Campo("LigNumb"), Campo("LigSymb")})
                     ' ToolStripButton3 adds atom numbers on top of the current mode; turning them
                     ' off again must restore exactly the earlier pixels, so the numbers change
                     ' nothing else in the picture.
                     F.ToolStripButton3.PerformClick()
                     Assert.True(F.ShowAtomNumbersInAdditionToolStripMenuItem.Checked)
                     Assert.NotEqual(Antes, Retrato())
                     F.ShowAtomNumbersInAdditionToolStripMenuItem.PerformClick()
                     Assert.False(CBool(Campo("DispN")))
                     Assert.Equal(Antes, Retrato())
                 End Sub)
    End Sub

    <Fact>
    Sub ColouringStylesRedrawAndSolidLegendFillsBoxes()
        NaJanela(Sub()
                     Reiniciar()
                     ' Sombreado holds the picture just after Reiniciar, so the test can later
                     ' confirm that going back to this style gives identical pixels.
                     Dim Sombreado = Retrato()
                     F.ToolStripButton20.PerformClick()
                     Assert.Equal(1.5!, ShadowDiv)
                     Dim Brilhante = Retrato()
                     Assert.NotEqual(Sombreado, Brilhante)
                     F.SolidColorToolStripMenuItem.PerformClick()
                     Assert.True(CBool(Campo("SolidColor")))
                     Assert.NotEqual(Brilhante, Retrato())
                     ' With solid colour on, Button1 gives the first legend box the image
                     ' BitMapinho(1) itself.
                     F.Button1.PerformClick()
                     Assert.Equal(BitMapinho(1), F.PictureBox2(1).Image)
                     ' ToolStripMenuItem6 turns solid colour off, and the picture equals Sombreado
                     ' again, so the brighter shading set by ToolStripButton20 is undone as well.
                     F.ToolStripMenuItem6.PerformClick()
                     Assert.False(CBool(Campo("SolidColor")))
                     Assert.Equal(Sombreado, Retrato())
                 End Sub)
    End Sub

    <Fact>
    Sub BondWidthStepsDefaultAndTypedValues()
        NaJanela(Sub()
                     Reiniciar()
                     F.ToolStripButton12.PerformClick()
                     ' The bond width steps by 2: up from the default 10 gives 12, and the pen
                     ' width follows it; a step down brings it back to 10.
                     Assert.Equal("Bond Width: 12", F.ToolStripLabel1.Text)
                     Assert.Equal(12.0!, hPenS(1).Width)
                     F.DecreaseToolStripMenuItem1.PerformClick()
                     Assert.Equal(10S, Campo("LWidth"))
                     F.ToolStripTextBox1.Text = "3"
                     F.ToolStripButton13.PerformClick()
                     Assert.Equal(3S, Campo("LWidth"))
                     ' Typing 60 and pressing Enter leaves the width at 3, so a value this large
                     ' is refused.
                     F.ToolStripTextBox1.Text = "60"
                     ' Enter is raised through OnKeyPress with Chr(13), just as a key press in the
                     ' box would raise it.
                     Disparar(F.ToolStripTextBox1, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
                     Assert.Equal(3S, Campo("LWidth"))
                     F.DefaultValue10ToolStripMenuItem.PerformClick()
                     Assert.Equal("Bond Width: 10", F.ToolStripLabel1.Text)
                 End Sub)
    End Sub

    <Fact>
    Sub AtomSizeStepsDefaultTypedValuesAndFloor()
        NaJanela(Sub()
                     Reiniciar()
                     F.ToolStripButton18.PerformClick()
                     ' One step up sets the size label to 14 and the radius of atom 1 to 24.
                     Assert.Equal("14", F.ToolStripLabel2.Text)
                     Assert.Equal(24, Rad(1))
                     ' The size box acts on each text change without needing Enter: "80" leaves
                     ' the label at 14, while "5" shrinks atom 1 to radius 8.
                     F.ToolStripTextBox2.Text = "80"
                     Assert.Equal("14", F.ToolStripLabel2.Text)
                     F.ToolStripTextBox2.Text = "5"
                     Assert.Equal(8, Rad(1))
                     F.ToolStripButton19.PerformClick()
                     ' A step down from there leaves AtSizMult at 0.05.
                     Assert.Equal(0.05!, AtSizMult)
                     F.DefaultValue13ToolStripMenuItem.PerformClick()
                     ' The default size gives radius 22, the same value checked after the
                     ' high-resolution copy in FiguraTests.
                     Assert.Equal(22, Rad(1))
                 End Sub)
    End Sub

    <Fact>
    Sub BondSpacingStepsAndDefaults()
        NaJanela(Sub()
                     Reiniciar()
                     Dim Antes = Retrato()
                     ' From the value set by Reiniciar, ToolStripButton15 gives a double-bond
                     ' spacing of 10, and two presses of ToolStripButton14 then give 7.
                     F.ToolStripButton15.PerformClick()
                     Assert.Equal(10, DistSepDupla)
                     Assert.NotEqual(Antes, Retrato())
                     F.ToolStripButton14.PerformClick()
                     F.ToolStripButton14.PerformClick()
                     Assert.Equal(7, DistSepDupla)
                     F.ToolStripButton23.PerformClick()
                     Assert.Equal(DistSepDuplaDefault, DistSepDupla)
                     ' The triple-bond spacing goes from 12 to 14 with ToolStripButton17, and
                     ' ToolStripButton24 restores its default.
                     F.ToolStripButton16.PerformClick()
                     Assert.Equal(12, DistSepTripla)
                     F.ToolStripButton17.PerformClick()
                     Assert.Equal(14, DistSepTripla)
                     F.ToolStripButton16.PerformClick()
                     F.ToolStripButton24.PerformClick()
                     Assert.Equal(DistSepTriplaDefault, DistSepTripla)
                 End Sub)
    End Sub

    <Fact>
    Sub SwatchSetsPictureBackground()
        NaJanela(Sub()
                     Reiniciar()
                     ' _Label9 is reached through Campo as a private field of Form1; clicking a
                     ' swatch sets both the picture's background and the drawing's corner pixel.
                     Disparar(Campo("_Label9"), "OnClick", EventArgs.Empty)
                     Assert.Equal(Drawing.Color.Black.ToArgb(), F.PictureBox1.BackColor.ToArgb())
                     Assert.Equal(Drawing.Color.Black.ToArgb(), MainBitmap.GetPixel(1, 1).ToArgb())
                     Disparar(F.Label11, "OnClick", EventArgs.Empty)
                     Assert.Equal(Drawing.Color.White.ToArgb(), MainBitmap.GetPixel(1, 1).ToArgb())
                 End Sub)
    End Sub

End Class
