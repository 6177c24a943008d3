' Handles the form events that restyle and animate the 3D molecule view, all through shared form
' fields and a final call to DisplayStructure. Colour-swatch labels repaint the background, and
' menu items set display flags such as ShowAt, LigNumb, LigSymb, DispN, Sombrear and SolidColor
' before redrawing. Timer2 runs random rotation runs while Rando is set. Timer4 waits two ticks
' and then hands over to Timer3, which rotates in the direction picked by IndTim. Timer5 blinks
' the marked atoms. Button1_Click and FazerCoresSolidas paint one sample circle per atom type into
' the thirteen PictureBox2 previews, and ToolStripButton11 stops random mode and rebuilds the
' display coordinates from xc, yc and zc.
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each tick flips CorDaVezAntiga, so marked atoms alternate between image index 17 and their
    ''' saved OldIndexType, which makes them blink. The redraw is skipped while Rando is set.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        Dim Count As Short
        If CorDaVezAntiga = True Then
            CorDaVezAntiga = False
            ' When CountAtomsMarked is zero no atom changes. Count is a Short, so the loop limit
            ' must stay within the Short range.
            For Count = 1 To CountAtomsMarked
                ImgDatIndex(AtomMarked(Count)) = 17
            Next
        Else
            CorDaVezAntiga = True
            For Count = 1 To CountAtomsMarked
                ' OldIndexType must already hold each marked atom's index from before marking, or
                ' this phase restores the wrong image.
                ImgDatIndex(AtomMarked(Count)) = OldIndexType(AtomMarked(Count))
            Next
        End If
        If Rando = False Then DisplayStructure()
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The button caption is the mode state: "Rand" means stopped and "Stop" means running.
    ''' Changing the caption text elsewhere therefore changes which branch runs. thetazero is pi/360
    ''' (0.5 degree) in random mode and pi/20 (9 degrees) when stopped.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        If ToolStripButton10.Text = "Rand" Then
            ToolStripButton10.Text = "Stop"
            Rando = True
            Timer2.Enabled = True
            thetazero = Math.PI / 360
        Else
            ToolStripButton10.Text = "Rand"
            Rando = False
            Timer2.Enabled = False
            thetazero = Math.PI / 20
        End If
    End Sub

    ''' <summary>
    ''' The label acts as a colour swatch. MainBitmap is cleared with the new colour before the
    ''' redraw, so the old background does not remain behind the structure. The Graphics object is
    ''' disposed before DisplayStructure runs.
    ''' </summary>
    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
        PictureBox1.BackColor = Label9.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Same swatch behaviour as Label9_Click, with this label's BackColor; the handlers for labels
    ''' 11 to 25 differ only in the label they read.
    ''' </summary>
    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
        PictureBox1.BackColor = Label11.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click
        PictureBox1.BackColor = Label12.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click
        PictureBox1.BackColor = Label13.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click
        PictureBox1.BackColor = Label14.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click
        PictureBox1.BackColor = Label15.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click
        PictureBox1.BackColor = Label16.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        PictureBox1.BackColor = Label17.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click
        PictureBox1.BackColor = Label18.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label19.Click
        PictureBox1.BackColor = Label19.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label20.Click
        PictureBox1.BackColor = Label20.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label21.Click
        PictureBox1.BackColor = Label21.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click
        PictureBox1.BackColor = Label22.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click
        PictureBox1.BackColor = Label23.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub
    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click
        PictureBox1.BackColor = Label24.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Last swatch handler; adding a swatch means adding another handler of this same shape.
    ''' </summary>
    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click
        PictureBox1.BackColor = Label25.BackColor
        Dim gr As Graphics = Graphics.FromImage(MainBitmap)
        gr.Clear(PictureBox1.BackColor)
        gr.Dispose()
        DisplayStructure()
    End Sub

    Private Sub Timer2_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' A count from 1 to 9 keeps the current axis and run length. A new axis and a new run
        ' length are drawn only when the count is outside 1 to 9 and has reached the length stored
        ' in Label100.
        ' The timer rests while the run goes on, so a tick taken by DoEvents below does not start
        ' a run inside this one; it goes on again after the run while Rando is set.
        Timer2.Enabled = False
        ' Trace: a run stopped at NExternal 40 with Label100 at "120" takes neither branch, so the
        ' next tick resumes at 41 on the same SRot. After a full run NExternal equals 120, so 120
        ' >= 120 starts a new run.
        If (NExternal < 10) And (NExternal > 0) Then
        ElseIf NExternal >= Val(Label100.Text) Then
            ' Pending window events are processed before a new run is chosen, so a Stop click
            ' queued during the previous run is seen by the Rando check in the loop.
            Application.DoEvents()


            Randomize()
            ' Rnd returns a value in [0, 1), so 3 * Rnd + 1 truncates to 1, 2 or 3, one per
            ' rotation plane below.
            SRot = Int((3 * Rnd()) + 1)
            NExternal = 0
            ' Int(200 * Rnd + 50) gives a run length from 50 to 249 steps. It is kept as text, and
            ' Val reads it back, so a non-numeric Label100 would read as 0 and end runs at once.
            Label100.Text = Int(((250 - 50) * Rnd()) + 50)
        End If

        ' Each pass advances one step, shows the count in Label101 and rotates one step in the
        ' chosen plane.
        Do While NExternal < Val(Label100.Text)
            NExternal = NExternal + 1
            Label101.Text = NExternal
            ' Rando can be cleared during DoEvents by ToolStripButton10 or ToolStripButton11. The
            ' stopped state is then restored here, and the method leaves with Timer2 off.
            If Rando = False Then
                ToolStripButton10.Text = "Rand"
                Rando = False
                Timer2.Enabled = False
                thetazero = Math.PI / 20
                Exit Sub
            End If
            If SRot = 1 Then
                RotXY(1)
            ElseIf SRot = 2 Then
                RotXZ(1)
            ElseIf SRot = 3 Then
                RotYZ(1)
            End If

            ' DoEvents keeps the window responsive and lets the Stop button take effect between
            ' rotation steps.
            Application.DoEvents()
        Loop
        ' The timer is turned back on only if random mode is still active after the run.
        Timer2.Enabled = Rando
    End Sub

    ''' <summary>
    ''' Counts ticks and, on the second one, starts Timer3 and stops itself. Delay equals 2 only
    ''' when counting up from 0 or 1; if it already exceeds 2, Timer3 is never enabled.
    ''' </summary>
    Private Sub Timer4_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Delay += 1
        If Delay = 2 Then
            Timer3.Enabled = True
            Timer4.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' One rotation step per tick. IndTim 0 and 1 rotate in XY by -1 and +1, 2 and 3 in XZ by +1
    ''' and -1, and 4 and 5 in YZ by -1 and +1. Any other value does nothing.
    ''' </summary>
    Private Sub Timer3_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If IndTim = 0 Then
            RotXY(-1)
        ElseIf IndTim = 1 Then
            RotXY(1)
        ElseIf IndTim = 2 Then
            RotXZ(1)
        ElseIf IndTim = 3 Then
            RotXZ(-1)
        ElseIf IndTim = 4 Then
            RotYZ(-1)
        ElseIf IndTim = 5 Then
            RotYZ(1)
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' DispN and the menu check mark are flipped together so the menu always shows the current
    ''' state.
    ''' </summary>
    Private Sub ShowAtomNumbersInAdditionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAtomNumbersInAdditionToolStripMenuItem.Click
        If DispN = True Then
            DispN = False
            ShowAtomNumbersInAdditionToolStripMenuItem.Checked = False
        Else
            DispN = True
            ShowAtomNumbersInAdditionToolStripMenuItem.Checked = True
        End If
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' The four display-mode menu items behave as a radio group: this one clears ShowAt, LigNumb
    ''' and LigSymb and leaves only itself checked.
    ''' </summary>
    Private Sub BondsOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BondsOnlyToolStripMenuItem.Click
        ShowAt = False
        LigNumb = False
        LigSymb = False
        BondsOnlyToolStripMenuItem.Checked = True
        ShowAtomsToolStripMenuItem.Checked = False
        NumbersAndBondsToolStripMenuItem.Checked = False
        SymbolsAndBondsToolStripMenuItem1.Checked = False
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Acts only when Codigo is 0; any other value leaves the pens unchanged. Bond ends get
    ''' triangle caps when atoms are hidden and round caps when atoms are shown. This applies to
    ''' entries 1 to 13 of the four pen arrays and to hPenCz.
    ''' </summary>
    Sub ModifyPens(ByVal Codigo As Short)

        Dim ind As Integer
        If Codigo = 0 Then
            If ShowAt = False Then
                For ind = 1 To 13
                    hPen(ind).StartCap = Drawing2D.LineCap.Triangle
                    hPen(ind).EndCap = Drawing2D.LineCap.Triangle

                    hPenDark(ind).StartCap = Drawing2D.LineCap.Triangle
                    hPenDark(ind).EndCap = Drawing2D.LineCap.Triangle

                    hPenDark1(ind).StartCap = Drawing2D.LineCap.Triangle
                    hPenDark1(ind).EndCap = Drawing2D.LineCap.Triangle

                    hPenDark2(ind).StartCap = Drawing2D.LineCap.Triangle
                    hPenDark2(ind).EndCap = Drawing2D.LineCap.Triangle
                Next

                hPenCz.StartCap = Drawing2D.LineCap.Triangle
                hPenCz.EndCap = Drawing2D.LineCap.Triangle
            Else
                For ind = 1 To 13
                    hPen(ind).StartCap = Drawing2D.LineCap.Round
                    hPen(ind).EndCap = Drawing2D.LineCap.Round

                    hPenDark(ind).StartCap = Drawing2D.LineCap.Round
                    hPenDark(ind).EndCap = Drawing2D.LineCap.Round

                    hPenDark1(ind).StartCap = Drawing2D.LineCap.Round
                    hPenDark1(ind).EndCap = Drawing2D.LineCap.Round

                    hPenDark2(ind).StartCap = Drawing2D.LineCap.Round
                    hPenDark2(ind).EndCap = Drawing2D.LineCap.Round
                Next
                hPenCz.StartCap = Drawing2D.LineCap.Round
                hPenCz.EndCap = Drawing2D.LineCap.Round
            End If

        End If


    End Sub
    ''' <summary>
    ''' Paints one outlined, filled circle per atom type into each PictureBox2 preview.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim grOne(13) As Graphics
        Dim TamAt(13) As Integer

        Dim ind As Integer
        ' ReDim discards the previous preview bitmaps; only indices 1 to 13 are refilled and 14 to
        ' 20 stay Nothing.
        ReDim BitMapinho(20)

        ' Diameter is radius times AtSizMult times 2, rounded to Integer. For example, radius 10
        ' with AtSizMult 1.5 gives 30, and the circle below is drawn at (1, 1) with size 26. Index
        ' order (1 carbon through 13 other) is shared with hPen, hBrush and PictureBox2, so all of
        ' them must follow it.
        TamAt(1) = (RadCarbon * AtSizMult) * 2
        TamAt(2) = (RadHydrogen * AtSizMult) * 2
        TamAt(3) = (RadOxygen * AtSizMult) * 2
        TamAt(4) = (RadElecPair * AtSizMult) * 2
        TamAt(5) = (RadNitrogen * AtSizMult) * 2
        TamAt(6) = (RadSulfur * AtSizMult) * 2
        TamAt(7) = (RadFluorine * AtSizMult) * 2
        TamAt(8) = (RadChlorine * AtSizMult) * 2
        TamAt(9) = (RadBromine * AtSizMult) * 2
        TamAt(10) = (RadIodine * AtSizMult) * 2
        TamAt(11) = (RadPhosphorus * AtSizMult) * 2
        TamAt(12) = (RadCopper * AtSizMult) * 2
        TamAt(13) = (RadOther * AtSizMult) * 2


        For ind = 1 To 13
            ' The bitmap takes the box size before the box grows by one pixel, and each call grows
            ' every box by one more pixel. A circle larger than the bitmap is clipped.
            BitMapinho(ind) = New Bitmap(PictureBox2(ind).Width, PictureBox2(ind).Height)
            PictureBox2(ind).Width = PictureBox2(ind).Width + 1
            PictureBox2(ind).Height = PictureBox2(ind).Height + 1
            grOne(ind) = Graphics.FromImage(BitMapinho(ind))
            grOne(ind).Clear(Color.Transparent)
            grOne(ind).SmoothingMode = SmoothingMode.AntiAlias

            grOne(ind).DrawEllipse(hPen(ind), 1, 1, TamAt(ind) - 4, TamAt(ind) - 4)
            ' The fill is drawn after the outline, so it covers the inner half of the outline
            ' stroke.
            grOne(ind).FillEllipse(hBrush(ind), 1, 1, TamAt(ind) - 4, TamAt(ind) - 4)
            grOne(ind).Dispose()
            PictureBox2(ind).Image = BitMapinho(ind)
        Next

    End Sub

    ''' <summary>
    ''' Shaded mode with ShadowDiv 1.5 and ShadowMult 1.1. The Aquamarine back colour marks the
    ''' chosen item among the three colour modes. DesenhaAtSombrBase runs before DisplayStructure so
    ''' the redraw uses the new shading values.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Sombrear = True
        SolidColor = False
        ShadowDiv = 1.5
        ShadowMult = 1.1
        ToolStripMenuItem7.BackColor = Color.Aquamarine
        ToolStripMenuItem6.BackColor = Color.Transparent
        SolidColorToolStripMenuItem.BackColor = Color.Transparent
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub


    ''' <summary>
    ''' The second shaded mode differs from ToolStripMenuItem7 only in ShadowDiv 3 and ShadowMult 1.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Sombrear = True
        SolidColor = False
        ShadowDiv = 3
        ShadowMult = 1
        ToolStripMenuItem7.BackColor = Color.Transparent
        ToolStripMenuItem6.BackColor = Color.Aquamarine
        SolidColorToolStripMenuItem.BackColor = Color.Transparent
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Solid mode rebuilds the previews through FazerCoresSolidas before the redraw.
    ''' </summary>
    Private Sub SolidColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolidColorToolStripMenuItem.Click
        Sombrear = False
        SolidColor = True
        SolidColorToolStripMenuItem.BackColor = Color.Aquamarine
        ToolStripMenuItem7.BackColor = Color.Transparent
        ToolStripMenuItem6.BackColor = Color.Transparent
        FazerCoresSolidas()
        DisplayStructure()
    End Sub
    ''' <summary>
    ''' Same rendering as Button1_Click, so the button and the solid-colour menu give identical
    ''' previews. Changes to one should be made in the other too.
    ''' </summary>
    Sub FazerCoresSolidas()
        Dim grOne(13) As Graphics
        Dim TamAt(13) As Integer

        Dim ind As Integer
        ReDim BitMapinho(20)

        TamAt(1) = (RadCarbon * AtSizMult) * 2
        TamAt(2) = (RadHydrogen * AtSizMult) * 2
        TamAt(3) = (RadOxygen * AtSizMult) * 2
        TamAt(4) = (RadElecPair * AtSizMult) * 2
        TamAt(5) = (RadNitrogen * AtSizMult) * 2
        TamAt(6) = (RadSulfur * AtSizMult) * 2
        TamAt(7) = (RadFluorine * AtSizMult) * 2
        TamAt(8) = (RadChlorine * AtSizMult) * 2
        TamAt(9) = (RadBromine * AtSizMult) * 2
        TamAt(10) = (RadIodine * AtSizMult) * 2
        TamAt(11) = (RadPhosphorus * AtSizMult) * 2
        TamAt(12) = (RadCopper * AtSizMult) * 2
        TamAt(13) = (RadOther * AtSizMult) * 2

        For ind = 1 To 13
            BitMapinho(ind) = New Bitmap(PictureBox2(ind).Width, PictureBox2(ind).Height)
            PictureBox2(ind).Width = PictureBox2(ind).Width + 1
            PictureBox2(ind).Height = PictureBox2(ind).Height + 1
            grOne(ind) = Graphics.FromImage(BitMapinho(ind))
            grOne(ind).Clear(Color.Transparent)
            grOne(ind).SmoothingMode = SmoothingMode.AntiAlias

            grOne(ind).DrawEllipse(hPen(ind), 1, 1, TamAt(ind) - 4, TamAt(ind) - 4)
            grOne(ind).FillEllipse(hBrush(ind), 1, 1, TamAt(ind) - 4, TamAt(ind) - 4)
            grOne(ind).Dispose()
            PictureBox2(ind).Image = BitMapinho(ind)
        Next

    End Sub
    ''' <summary>
    ''' Atoms-shown mode; it is the only one of the four display-mode items that sets ShowAt.
    ''' </summary>
    Private Sub ShowAtomsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAtomsToolStripMenuItem.Click
        ShowAt = True
        LigNumb = False
        LigSymb = False
        BondsOnlyToolStripMenuItem.Checked = False
        ShowAtomsToolStripMenuItem.Checked = True
        NumbersAndBondsToolStripMenuItem.Checked = False
        SymbolsAndBondsToolStripMenuItem1.Checked = False
        DisplayStructure()
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        ' Stops random mode through the toggle handler, which resets the caption and Timer2. The
        ' check is needed because the toggle would otherwise start random mode.
        If Rando = True Then ToolStripButton10_Click(sender, e)
        Dim Count As Integer
        For Count = 1 To NAtom
            ' Rebuilds display coordinates from the model coordinates. For example, xc 1.5 with
            ' MultXYZ 40 and DispAdd(1) 200 gives xd 260. With NAtom 0 nothing changes and only
            ' the redraw runs.
            xd(Count) = xc(Count) * MultXYZ + DispAdd(1)
            yd(Count) = yc(Count) * MultXYZ + DispAdd(2)
            zd(Count) = zc(Count) * MultXYZ + DispAdd(3)

            ' The xds, yds and zds copies keep the reset positions as the saved "old" coordinates.
            xds(Count) = xd(Count) 'old
            yds(Count) = yd(Count) 'old
            zds(Count) = zd(Count) 'old
        Next
        DisplayStructure()

    End Sub

End Class
