Imports System.Windows.Forms
Imports Xunit
Imports WindowsApplication1

''' <summary>
''' Tela copies a screen-coordinate array, so a value kept before a turn stays fixed while Form1
''' redraws into the original array.
''' </summary>
Public Class GiroTests

    Private Function Tela(ByVal Nome As String) As Single()
        Return CType(CType(Campo(Nome), Single()).Clone(), Single())
    End Function

    ''' <summary>
    ''' This is the distance between two atoms in screen coordinates; a pure turn must keep it
    ''' unchanged.
    ''' </summary>
    Private Function Distancia(ByVal a As Integer, ByVal b As Integer) As Double
        Dim x = Tela("xd"), y = Tela("yd"), z = Tela("zd")
        Return Math.Sqrt((x(a) - x(b)) ^ 2 + (y(a) - y(b)) ^ 2 + (z(a) - z(b)) ^ 2)
    End Function

    <Fact>
    Sub EachTurnButtonTurnsInItsPlaneAndKeepsDistances()
        NaJanela(Sub()
                     Reiniciar()
                     Dim D12 = Distancia(1, 2)
                     ' The axis each pair keeps still: z for the picture's plane, y for the vertical, x for the horizontal.
                     For Each Par In {({F.ToolStripButton4, F.ToolStripButton5}, "zd"), ({F.ToolStripButton6, F.ToolStripButton7}, "yd"), ({F.ToolStripButton8, F.ToolStripButton9}, "xd")}
                         For Each Botao In Par.Item1
                             Dim Antes = {Tela("xd"), Tela("yd"), Tela("zd")}
                             Premir(Botao)
                             ' Atom 3 keeps its coordinate on the fixed axis to 3 decimals, while
                             ' both of its other coordinates move by more than 0.5 pixels.
                             Assert.Equal(Antes({"xd", "yd", "zd"}.ToList().IndexOf(Par.Item2))(3), Tela(Par.Item2)(3), 3)
                             Assert.Equal(2, {"xd", "yd", "zd"}.Where(Function(n, k) Math.Abs(Antes(k)(3) - Tela(n)(3)) > 0.5).Count())
                             Assert.Equal(D12, Distancia(1, 2), 2)
                         Next
                     Next
                     ' Held, the button goes on turning.
                     Dim Visto As New HashSet(Of Single)
                     ' A MouseDown with no MouseUp holds the button down; while DoEvents runs for
                     ' a second, the turn repeats, so atom 3 takes more than three distinct x
                     ' values.
                     Disparar(F.ToolStripButton4, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                     Dim Fim = Now.AddSeconds(1)
                     While Now < Fim
                         Application.DoEvents()
                         Visto.Add(Tela("xd")(3))
                     End While
                     Disparar(F.ToolStripButton4, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                     Assert.True(Visto.Count > 3)
                     ' Timer3 is off once the button is released.
                     Assert.False(F.Timer3.Enabled)
                     Dim x3 = Tela("xd")(3)
                     ' Passo is atom 3's change in x from one left press of ToolStripButton6,
                     ' measured from x3.
                     Premir(F.ToolStripButton6)
                     Dim Passo = Math.Abs(Tela("xd")(3) - x3)
                     ' After a right press of ToolStripButton7, atom 3 stays between 0.6 and 0.9
                     ' of that first step away from x3.
                     Premir(F.ToolStripButton7, MouseButtons.Right)
                     Assert.InRange(Math.Abs(Tela("xd")(3) - x3), Passo * 0.6, Passo * 0.9)
                 End Sub)
    End Sub

    <Fact>
    Sub DraggingInThePictureTurnsByTheDistanceDragged()
        NaJanela(Sub()
                     Reiniciar()
                     Dim D12 = Distancia(1, 2), x = Tela("xd"), z = Tela("zd")
                     ' A mouse move with no button pressed sets the start point at (300, 300) and
                     ' must not turn anything.
                     Disparar(F.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 300, 300, 0))
                     Assert.Equal(x, Tela("xd"))
                     ' 30 pixels to the right turn 0.3 rad about the vertical.
                     Disparar(F.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 330, 300, 0))
                     ' Taking atom 3's angle about the centre (295, 295) in the x-z plane, before
                     ' and after, gives the size of the turn whatever its direction.
                     Dim Giro = Math.Atan2(Tela("zd")(3) - 295, Tela("xd")(3) - 295) - Math.Atan2(z(3) - 295, x(3) - 295)
                     Assert.Equal(0.3, Math.Abs(Giro), 3)
                     Assert.Equal(D12, Distancia(1, 2), 2)
                 End Sub)
    End Sub

    <Fact>
    Sub RandomTurningTurnsUntilStopped()
        NaJanela(Sub()
                     Reiniciar()
                     ' The sum of atom 3's three coordinates gives one number that changes if
                     ' random turning moves the atom.
                     Dim Antes = Tela("xd")(3) + Tela("yd")(3) + Tela("zd")(3)
                     ' The Parar timer clicks the button a second time after 0.8 s, from inside
                     ' the wait loop below; that loop ends when the text reads "Rand" again or
                     ' after 10 s.
                     Dim Parar As New Timer With {.Interval = 800, .Enabled = True}
                     AddHandler Parar.Tick, Sub()
                                                Parar.Enabled = False
                                                F.ToolStripButton10.PerformClick()
                                            End Sub
                     F.ToolStripButton10.PerformClick()
                     Assert.Equal("Stop", F.ToolStripButton10.Text)
                     Dim Fim = Now.AddSeconds(10)
                     While F.ToolStripButton10.Text = "Stop" And Now < Fim
                         Application.DoEvents()
                     End While
                     Parar.Dispose()
                     Assert.Equal("Rand", F.ToolStripButton10.Text)
                     Assert.False(F.Timer2.Enabled)
                     ' Label101 shows a positive number once turning has stopped.
                     Assert.True(Val(F.Label101.Text) > 0)
                     Assert.NotEqual(Antes, Tela("xd")(3) + Tela("yd")(3) + Tela("zd")(3))
                 End Sub)
    End Sub

    <Fact>
    Sub ZoomScalesAboutTheCentre()
        NaJanela(Sub()
                     Reiniciar()
                     ' Choosing entry 3 and closing the drop-down applies that zoom, and the
                     ' distance Cheio at this zoom is the reference for the scale checks below.
                     F.ToolStripButton26.SelectedIndex = 3
                     Disparar(F.ToolStripButton26, "OnDropDownClosed", EventArgs.Empty)
                     Dim Cheio = Distancia(1, 2)
                     Dim x = Tela("xd").Skip(1)
                     ' The structure's x extent stays centred on 295 both before and after halving
                     ' the scale with ToolStripMenuItem3.
                     Assert.Equal(295, (x.Min() + x.Max()) / 2, 1)
                     F.ToolStripMenuItem3.PerformClick()
                     Assert.Equal(Cheio / 2, Distancia(1, 2), 2)
                     x = Tela("xd").Skip(1)
                     Assert.Equal(295, (x.Min() + x.Max()) / 2, 1)
                     ' One wheel notch of 120 gives 1.05 times Cheio, and the box then reads 105.
                     Disparar(F.PictureBox1, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                     Assert.Equal(Cheio * 1.05, Distancia(1, 2), 2)
                     Assert.Equal(105, Val(F.ToolStripButton26.Text), 3)
                     ' A picture less tall than wide centres the structure on its own height.
                     F.PictureBox1.Height = 400
                     Reiniciar()
                     Dim y = Tela("yd").Skip(1)
                     F.PictureBox1.Height = 590
                     Assert.Equal(200, (y.Min() + y.Max()) / 2, 1)
                 End Sub)
    End Sub

    <Fact>
    Sub AtomAtTheCentreStaysThereWhileTheOthersTurn()
        NaJanela(Sub()
                     Reiniciar()
                     For Each Botao In {F.ToolStripButton4, F.ToolStripButton6, F.ToolStripButton8}
                         For Each Nome In {"xd", "yd", "zd"}
                             ' Atom 5 is placed at the centre (295, 295, 295) before each turn; it
                             ' must stay there while atom 47 moves, so every turn is about that
                             ' point.
                             CType(Campo(Nome), Single())(5) = 295
                         Next
                         Dim Ultimo = {Tela("xd")(47), Tela("yd")(47), Tela("zd")(47)}
                         Premir(Botao)
                         Assert.Equal({295.0!, 295.0!, 295.0!}, {Tela("xd")(5), Tela("yd")(5), Tela("zd")(5)})
                         Assert.NotEqual(Ultimo, {Tela("xd")(47), Tela("yd")(47), Tela("zd")(47)})
                     Next
                 End Sub)
    End Sub

    <Fact>
    Sub ResetPutsBackTheStartView()
        NaJanela(Sub()
                     Reiniciar()
                     ' Inicio is a copy, so it still holds the starting y values after the turn.
                     Dim Inicio = Tela("yd")
                     Premir(F.ToolStripButton8)
                     Assert.NotEqual(Inicio(3), Tela("yd")(3))
                     F.ToolStripButton11.PerformClick()
                     ' ToolStripButton11 restores every y value exactly, not just approximately.
                     Assert.Equal(Inicio, Tela("yd"))
                 End Sub)
    End Sub

    <Fact>
    Sub AlignGivesAtomsOneAndTwoTheSameX()
        NaJanela(Sub()
                     Reiniciar()
                     ' Button2 brings atoms 1 and 2 to the same x, within 0.0001.
                     F.Button2.PerformClick()
                     Assert.True(Math.Abs(Tela("xd")(1) - Tela("xd")(2)) < 0.0001)
                 End Sub)
    End Sub

    <Fact>
    Sub CrosshairMarksTheCentre()
        NaJanela(Sub()
                     Reiniciar()
                     Dim Branco = Drawing.Color.White.ToArgb()
                     F.ToolStripButton2.PerformClick()
                     ' The pixel at (295, 2), near the top of the vertical line through the
                     ' centre, differs from white while the crosshair is shown; a second click
                     ' clears it back to white.
                     Assert.NotEqual(Branco, MainBitmap.GetPixel(295, 2).ToArgb())
                     F.ToolStripButton2.PerformClick()
                     Assert.Equal(Branco, MainBitmap.GetPixel(295, 2).ToArgb())
                 End Sub)
    End Sub

End Class
