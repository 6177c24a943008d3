' Handles zooming, mouse rotation, the neighbour and dihedral tables and a few menu actions for
' the displayed structure. Zoom turns the display coordinates xd/yd/zd back into model units with
' the old MultXYZ and DispAdd, sets a new scale and offset, and rebuilds both xd/yd/zd and the
' copies xds/yds/zds before redrawing. Mouse drags save thetazero, set it to the drag distance,
' call RotXZ and RotYZ, then restore it. Wheel steps add up in WheelZoomFac, which is cleared when
' the picture loses focus. PreencherTabelas fills Form2's grid, builds the four-atom list DS and
' then calls DihAngleCalc.
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.Show()


    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click

        ' Halves the base scale, giving 0.35 of the picture width per maxL.
        Zoom(1 / 2)
    End Sub
    Sub Zoom(ByVal ZoomFactor As Single)
        Dim i As Integer
        Dim xnew(NAtom), ynew(NAtom), znew(NAtom) As Single

        ' Undoes xd = x * MultXYZ + DispAdd with the current values, so this must run before
        ' MultXYZ and DispAdd are replaced.
        For i = 1 To NAtom
            xnew(i) = (xd(i) - DispAdd(1)) / MultXYZ
            ynew(i) = (yd(i) - DispAdd(2)) / MultXYZ
            znew(i) = (zd(i) - DispAdd(3)) / MultXYZ
        Next i
        ' The scale is set outright, not multiplied, so calling again with the same factor gives
        ' the same picture. For example, width 500 and maxL 10 at factor 1 give 35 pixels per
        ' unit.
        MultXYZ = ZoomFactor * 0.7 * PictureBox1.Width / maxL
        ' x and z use the width and y the height, as the turning centre does, which centres the
        ' bounding box in the picture.
        DispAdd(1) = PictureBox1.Width / 2 - MultXYZ * (xmin + xmax) / 2
        DispAdd(2) = PictureBox1.Height / 2 - MultXYZ * (ymin + ymax) / 2
        DispAdd(3) = PictureBox1.Width / 2 - MultXYZ * (zmin + zmax) / 2
        For i = 1 To NAtom
            xd(i) = xnew(i) * MultXYZ + DispAdd(1)
            yd(i) = ynew(i) * MultXYZ + DispAdd(2)
            zd(i) = znew(i) * MultXYZ + DispAdd(3)
            ' The copies are kept equal to the new display coordinates.
            xds(i) = xd(i)
            yds(i) = yd(i)
            zds(i) = zd(i)
        Next i
        My.Application.DoEvents()

        xd(0) = 0
        DisplayStructure()
    End Sub

    Private Sub ToolStripButton26_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton26.DropDownClosed
        Dim ZoomFactor As Single
        My.Application.DoEvents()
        ' Val reads the leading number of the chosen item, so "150 %" gives 1.5.
        ZoomFactor = Val(ToolStripButton26.SelectedItem) / 100
        Zoom(ZoomFactor)
    End Sub
    Private Sub PictureBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.LostFocus
        ' The next wheel zoom starts again from factor 1.
        WheelZoomFac = 0
    End Sub
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Focus is taken only while none of the other windows is visible, so they keep the
        ' keyboard.
        If (AboutBox1.Visible Or Form2.Visible Or Form3.Visible Or Form4.Visible) Then
        Else
            PictureBox1.Focus() 'To receive MouseWheel events
        End If

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' thetazero is saved and restored so that a drag does not change the step the rotation
            ' routines use elsewhere.
            thetazerotemp = thetazero
            ' Left drag turns 1 radian per 100 pixels: horizontal movement turns in XZ and
            ' vertical in YZ. Resetting Xinic and Yinic after each event makes every turn relative
            ' to the last mouse position.
            thetazero = (e.X - Xinic) / 100
            RotXZ(-1)
            Xinic = e.X
            thetazero = (e.Y - Yinic) / 100
            RotYZ(-1)
            Yinic = e.Y
            thetazero = thetazerotemp
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            thetazerotemp = thetazero
            ' Right drag is five times finer, at 500 pixels per radian.
            thetazero = (e.X - Xinic) / 500
            RotXZ(-1)
            Xinic = e.X
            thetazero = (e.Y - Yinic) / 500
            RotYZ(-1)
            Yinic = e.Y
            thetazero = thetazerotemp
        Else
            ' Without a button held the place is only noted, so a drag starts from where it begins.
            Xinic = e.X
            Yinic = e.Y
        End If

    End Sub
    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel

        ' A notch of 120 moves WheelZoomFac by 1 and the factor by 0.05. Zooming out is refused
        ' once the shown percentage is 10 or less. For example, three notches up give 1.15 and
        ' "115 %".
        If e.Delta < 0 And Val(ToolStripButton26.Text) <= 10 Then
        Else
            WheelZoomFac = WheelZoomFac + e.Delta / 120
            Label8.Text = WheelZoomFac
            xd(0) = -1				'important
            Zoom(1 + WheelZoomFac * 0.05)
            ToolStripButton26.Text = CStr((1 + WheelZoomFac * 0.05) * 100) & " %"
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Random motion and blinking are stopped through their own toggle handlers before the tables
    ''' window opens.
    ''' </summary>
    Private Sub ShowDihedralAnglesAndSubstituentsTablesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowDihedralAnglesAndSubstituentsTablesToolStripMenuItem.Click

        If Rando = True Then
            ToolStripButton10_Click(sender, e)
        End If
        If ToolStripButton27.Visible And ToolStripButton27.Text = "Stop Blinking" Then
            ToolStripButton27_Click(sender, e)
        End If

        Form2.Show()
        Form2.Activate()

    End Sub
    Sub PreencherTabelas()

        Dim ChemFormula As String, ChemFormula3 As String, strNBr As String
        Form2.DataGridView1.Rows.Clear()
        ' Grid row i - 1 holds atom i, because the atom arrays start at 1.
        Form2.DataGridView1.Rows.Add(NAtom)
        For i = 1 To NAtom
            Form2.DataGridView1.Rows(i - 1).Cells(0).Value = i
            ' The element column is filled only when FromDmx is set.
            If FromDmx Then 'to allow element change
                Form2.DataGridView1.Rows(i - 1).Cells(1).Value = Sy(i)
            End If
            Form2.DataGridView1.Rows(i - 1).Cells(2).Value = NSubst(i)
            ChemFormula3 = ""
            ChemFormula = "Atom" & Str(i) & " :" & Str(NSubst(i)) & " Subst. [NSubst(" & i & ") = " & NSubst(i) & "]"
            ChemFormula = ""
            ' Column 3 lists the neighbours of atom i. Str puts a space before each number, so
            ' neighbours 2 and 5 give " 2,  5".
            For j = 1 To NSubst(i)
                If j > 1 Then ChemFormula = ChemFormula & ", "
                ChemFormula = ChemFormula & Str(WSB(i, j))
                ChemFormula3 = ChemFormula3 & "(WSB(" & i & ", " & j & ")) = " & WSB(i, j) & "; "
            Next
            Form2.DataGridView1.Rows(i - 1).Cells(3).Value = ChemFormula
        Next

        Dim a As Integer
        ' Room is made for 64 four-atom paths per atom.
        ReDim DS(NAtom * 64, 4)
        ntda = 0

        ' Collects every bonded path a-b-c-d in which b and c each have more than one substituent,
        ' c is not a, and d is not b.
        For a = 1 To NAtom
            For i1 = 1 To NSubst(a)
                If NSubst(WSB(a, i1)) = 1 Then
                Else
                    For j1 = 1 To NSubst(WSB(a, i1))
                        If WSB(WSB(a, i1), j1) = a Then
                        Else
                            If NSubst(WSB(WSB(a, i1), j1)) = 1 Then
                            Else
                                For k1 = 1 To NSubst(WSB(WSB(a, i1), j1))
                                    If WSB(WSB(WSB(a, i1), j1), k1) = WSB(a, i1) Then
                                    Else

                                        ntda = ntda + 1   'number of dihedral angles candidates
                                        DS(ntda, 1) = a
                                        DS(ntda, 2) = WSB(a, i1)
                                        DS(ntda, 3) = WSB(WSB(a, i1), j1)
                                        DS(ntda, 4) = WSB(WSB(WSB(a, i1), j1), k1)
                                    End If
                                Next k1
                            End If
                        End If
                    Next j1
                End If
            Next i1
        Next a

        Dim l1 As Integer
        ' When jj holds the reverse of ii, rows from jj onward move up one place and ntda shrinks.
        ' The first position that does not match ends the check.
        For ii = 1 To ntda
            For jj = ii + 1 To ntda
                l1 = 0
                For l = 1 To 4
                    If DS(ii, l) = DS(jj, 5 - l) Then
                        l1 = l1 + 1
                        If l1 = 4 Then
                            For kk = jj To ntda
                                For ll = 1 To 4
                                    DS(kk, ll) = DS(kk + 1, ll)
                                Next
                            Next
                            ntda = ntda - 1
                        End If
                    Else
                        Exit For
                    End If
                Next
            Next
        Next

        ' ReDim clears any earlier selections and angles and sizes them to the new count.
        ReDim SelAngle(ntda), DhA(ntda)

        Form2.ListBox4.Items.Clear()
        Form2.ListBox4.Items.Add("Número total de ângulos diedros (ntda) = " & ntda)
        For NN = 1 To ntda
            Form2.ListBox4.Items.Add("N = " & NN & "(vai de 1 a ntda)")
            ChemFormula = ""
            For J = 1 To 4
                Form2.ListBox4.Items.Add("G = " & J & "(vai de 1 a 4)")
                If J > 1 Then ChemFormula = ChemFormula & ","
                strNBr = Str(DS(NN, J))
                Form2.ListBox4.Items.Add("Str(DS(" & NN & "," & J & ")) = " & Str(DS(NN, J)))
                ' A single-digit atom number gets an extra space, so 7 shows as "  7".
                If DS(NN, J) < 10 Then strNBr = " " & strNBr
                ChemFormula = ChemFormula & strNBr
                Form2.ListBox4.Items.Add(ChemFormula)
            Next
        Next NN
        ' Runs only after DS holds its final ntda rows.
        DihAngleCalc()

    End Sub

    ''' <summary>
    ''' Same pausing as the tables menu, before Form3 opens.
    ''' </summary>
    Private Sub ColorizeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorizeToolStripMenuItem.Click
        If Rando = True Then
            ToolStripButton10_Click(sender, e)
        End If
        If ToolStripButton27.Visible And ToolStripButton27.Text = "Stop Blinking" Then
            ToolStripButton27_Click(sender, e)
        End If
        Form3.Show()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim iirr As Short
        thetazerotemp = thetazero
        thetazero = Pi / 20
        ' Rando is switched off during alignment and restored on each way out.
        Randotemp = Rando
        Rando = False
        ' Rotates in the XY plane until atoms 1 and 2 share x. On an overshoot the step is undone
        ' and halved, starting from Pi/20. This needs at least two atoms.
        ' The steps approach from atom 1 left of atom 2, so from the other side half a turn comes first.
        If xd(1) > xd(2) Then thetazero = Pi : RotXY(1) : thetazero = Pi / 20
        ' Alignment stops at a difference of 0.0001 in x.
        Do Until Abs(xd(1) - xd(2)) < 0.0001
            iirr = -1
            RotXY(iirr)
            If xd(1) < xd(2) Then
            ElseIf xd(1) > xd(2) Then
                iirr = 1
                RotXY(iirr)
                thetazero = thetazero / 2
            Else
                thetazero = thetazerotemp
                Rando = Randotemp
                Exit Sub
            End If
        Loop

        thetazero = thetazerotemp
        Rando = Randotemp
        DisplayStructure()
    End Sub
    Private Sub ToolStripButton26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripMenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim SelectACIS1, Temp As Boolean
        ' Rando is suspended while the dialog is open. It is restarted through ToolStripButton10
        ' once the dialog closes, whether a file name was chosen or not.
        SelectACIS1 = Rando
        Temp = Rando
        If Temp = True Then
            ToolStripButton10_Click(sender, e)
        End If

        ' Filter 1 is the text-file entry.
        SaveFileDialog1.Filter = "Text files (*.txt)|*.txt|Files from this program (*.dmx)|*.dmx|All files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        ' Clearing the name means a cancelled dialog leaves it empty, and then nothing is saved.
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.ShowDialog()
        If SaveFileDialog1.FileName <> "" Then
            'update current directory in SaveFileDialog1
            SaveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
            SaveStructCEI()
        End If
        If SelectACIS1 Then ToolStripButton10_Click(sender, e)
    End Sub

End Class
