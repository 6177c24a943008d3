' Computes every dihedral angle of the loaded structure and handles the toolbar buttons for
' display toggles and step rotation. DihAngle builds each atom's neighbour list in QSubst from the
' chains (ncp/nvcp) and extra bonds (Lig1/Lig2), unless FromDmx says they already exist. It then
' classifies bonds, lists each four-atom chain A-B-C-D once in DS, and calls DihAngleCalc to turn
' coordinates into the DhA angles shown in Form2. The rotation buttons share thetazero, Rando and
' IndTim with Timer3/Timer4: a press rotates once, and holding the button lets Timer4 arm Timer3,
' which repeats the same rotation until release.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The rotation buttons switch this timer off on press and back on at release only when
    ''' ToolStripButton10 reads "Stop".
    ''' </summary>
    Public WithEvents Timer2 As System.Windows.Forms.Timer

#Region " Arquivo "
#Region " Gerais "
    '                           *** Form1.DihAngle ***
    ''' <summary>
    ''' Builds each atom's neighbour list, classifies its bonds, lists every chain of four bonded
    ''' atoms once, then computes their dihedrals.
    ''' </summary>
    Public Sub DihAngle()
        Dim NS1 As Short
        Dim NS2 As Short
        Dim NS3 As Short
        Dim NS4 As Short
        Dim NS5 As Short
        Dim naux As String
        Dim naux1 As String
        Dim NPL As Short
        Dim NA As Short
        Dim NR As Short
        Dim NSbR As Short
        Dim IG As Short
        Dim IH As Short
        Dim IS1 As Short
        Dim NAS As Short

        ' When FromDmx is True the existing NSubst, QSubst and bond arrays are reused as they are,
        ' and only the dihedral list is rebuilt.
        If FromDmx = True Then                'Chama do De Molecule para X
        Else
            ' ReDim clears every count to zero, so the loops below can increment from scratch;
            ' each atom has room for four neighbours at indexes 1 to 4, and index 0 is left
            ' unused.
            ReDim NSubst(NAtom)
            ReDim QSubst(NAtom, 4)
            ReDim NSB(NAtom)
            ReDim NDB(NAtom)
            ReDim NTB(NAtom)
            ReDim NPB(NAtom)
            ReDim WSB(NAtom, 4)
            ReDim WDB(NAtom, 4)
            ReDim WTB(NAtom, 4)
            ReDim WPB(NAtom, 4)

            'Zerar o número de substituintes de cada átomo
            For NA = 1 To NAtom
                NSubst(NA) = 0

                'Encontrar o número total de substituintes de cada átomo.
                If NLC > 0 Then
                    ' In each chain IH, the atom at position IG is bonded to its predecessor and
                    ' successor in ncp; end atoms get only one of the two. For chain 5, 7, 9, atom
                    ' 7 gains 5 and 9, and atom 5 gains only 7.
                    For IH = 1 To NLC
                        NPL = nvcp(IH)
                        For IG = 1 To NPL
                            If ncp(IH, IG) = NA Then
                                If IG > 1 Then
                                    NSubst(NA) = NSubst(NA) + 1
                                    QSubst(NA, NSubst(NA)) = ncp(IH, IG - 1)
                                End If
                                If IG < nvcp(IH) Then
                                    NSubst(NA) = NSubst(NA) + 1
                                    QSubst(NA, NSubst(NA)) = ncp(IH, IG + 1)
                                End If
                            End If
                        Next IG
                    Next IH
                End If
                ' Each Lig1/Lig2 pair is an extra bond outside the chains, so it is recorded from
                ' whichever end matches NA.
                If NSC > 0 Then
                    For IS1 = 1 To NSC
                        If Lig1(IS1) = NA Then
                            NSubst(NA) = NSubst(NA) + 1
                            QSubst(NA, NSubst(NA)) = Lig2(IS1)
                        End If
                        If Lig2(IS1) = NA Then
                            NSubst(NA) = NSubst(NA) + 1
                            QSubst(NA, NSubst(NA)) = Lig1(IS1)
                        End If
                    Next IS1
                End If
            Next NA

            ListBox2.Items.Clear()
            Form2.DataGridView1.Rows.Clear()
            Form2.DataGridView1.Rows.Add(NAtom)
            ListBox2.Items.Add("Esta é a ListBox2")
            ListBox2.Items.Add("Cada átomo com seus respectivos substituintes")
            ' Lists each atom's neighbour count and neighbours both in ListBox2 and in Form2's
            ' grid, row NA-1; the same text is also appended to SCopy.
            For NA = 1 To NAtom
                Form2.DataGridView1.Rows(NA - 1).Cells(0).Value = NA
                If FromDmx = True Then Form2.DataGridView1.Rows(NA - 1).Cells(1).Value = Sy(NA)
                Form2.DataGridView1.Rows(NA - 1).Cells(2).Value = NSubst(NA)
                naux1 = ""
                naux = "Atom" & Str(NA) & " :" & Str(NSubst(NA)) & " Subst. [NSubst(" & NA & ") = " & NSubst(NA) & "]"
                SCopy = SCopy + naux + vbCrLf
                ListBox2.Items.Add(naux)
                naux = ""
                ' Builds the comma-separated neighbour list for the grid and, in parallel, the
                ' indexed QSubst(NA, k) trace for the list box.
                For NS1 = 1 To NSubst(NA)
                    If NS1 > 1 Then
                        naux = naux + ", "
                    End If
                    naux = naux + Str(QSubst(NA, NS1))
                    naux1 = naux1 & "(QSubst(" & NA & ", " & NS1 & ")) = " & QSubst(NA, NS1) & "; "
                Next
                Form2.DataGridView1.Rows(NA - 1).Cells(3).Value = naux
                SCopy = SCopy + naux + vbCrLf + naux1 + vbCrLf
                ListBox2.Items.Add(naux)
                ListBox2.Items.Add(naux1)
            Next NA

            For NA = 1 To NAtom                'Ligações simples
                NSbR = NSubst(NA)
                For NR = 1 To NSbR
                    ' A bond is single when neither atom carries an nxb flag, or when neither
                    ' atom's axb partner is the other. Otherwise the larger bond order is taken
                    ' from nxb on either end: 1 means double, 2 means triple.
                    If (nxb(NA) = 0 And nxb(QSubst(NA, NR)) = 0) Or (axb(NA) <> QSubst(NA, NR) And axb(QSubst(NA, NR)) <> NA) Then
                        NSB(NA) = NSB(NA) + 1
                        WSB(NA, NSB(NA)) = QSubst(NA, NR)
                    ElseIf nxb(NA) = 1 Or nxb(QSubst(NA, NR)) = 1 Then
                        NDB(NA) = NDB(NA) + 1
                        WDB(NA, NDB(NA)) = QSubst(NA, NR)
                        TemDupla = True
                    ElseIf nxb(NA) = 2 Or nxb(QSubst(NA, NR)) = 2 Then
                        NTB(NA) = NTB(NA) + 1
                        WTB(NA, NTB(NA)) = QSubst(NA, NR)
                        TemTripla = True
                    End If
                Next NR
                naux = "Number of single bonds: NSB(" & NA & ") = " & NSB(NA)
            Next NA
        End If

        'Contar o número de ângulos diedros em uma estrutura

        ReDim DS(NAtom * 64, 4)
        ' ntda counts the chains stored in DS rows 1 to ntda. With at most four neighbours per
        ' atom, each starting atom yields at most 4×3×3 = 36 chains, which is within the 64 rows
        ' reserved per atom.
        ntda = 0
        ' A = NS1, B = its neighbour NS2, C = B's neighbour NS3, D = C's neighbour NS4, so every
        ' bonded path of four atoms is visited from both of its ends.
        For NS1 = 1 To NAtom
            NSbR = NSubst(NS1)
            For NS2 = 1 To NSbR
                ' A neighbour with a single substituent is a terminal atom, and its only bond
                ' leads back to A, so no chain can continue through it.
                If NSubst(QSubst(NS1, NS2)) = 1 Then
                    GoTo 7051
                End If
                For NS3 = 1 To NSubst(QSubst(NS1, NS2))
                    If QSubst(QSubst(NS1, NS2), NS3) = NS1 Then
                        GoTo 20202
                    End If
                    ' When C is terminal there is no D, so this substituent of B is skipped.
                    If NSubst(QSubst(QSubst(NS1, NS2), NS3)) = 1 Then
                        GoTo 20202
                    End If
                    For NS4 = 1 To NSubst(QSubst(QSubst(NS1, NS2), NS3))
                        If QSubst(QSubst(QSubst(NS1, NS2), NS3), NS4) = QSubst(NS1, NS2) Then
                            GoTo 7577
                        End If
                        ntda = ntda + 1
                        DS(ntda, 1) = NS1
                        DS(ntda, 2) = QSubst(NS1, NS2)
                        DS(ntda, 3) = QSubst(QSubst(NS1, NS2), NS3)
                        DS(ntda, 4) = QSubst(QSubst(QSubst(NS1, NS2), NS3), NS4)
7577:               Next NS4
20202:          Next NS3
7051:       Next NS2
        Next NS1

        'Eliminar duplicações
        For NS1 = 1 To ntda
            ' Every chain is found twice, once forwards and once reversed (1-2-3-4 and 4-3-2-1),
            ' and the later copy of each pair is removed.
            For NS2 = NS1 + 1 To ntda
                NS3 = 0
                For NS4 = 1 To 4
                    ' Compares row NS1 with row NS2 read backwards. For 1-2-3-4 against 4-3-2-1
                    ' the pairs are (1,1), (2,2), (3,3), (4,4), so NS3 reaches 4; the first
                    ' mismatch leaves the loop.
                    If DS(NS1, NS4) = DS(NS2, 5 - NS4) Then
                        NS3 = NS3 + 1
                        If NS3 = 4 Then
                            ' Moves every later row up one place over the duplicate. Reading row
                            ' NS5+1 at the end stays inside DS because of its NAtom*64 rows.
                            For NS5 = NS2 To ntda
                                For NAS = 1 To 4
                                    DS(NS5, NAS) = DS(NS5 + 1, NAS)
                                Next NAS
                            Next NS5
                            ntda = ntda - 1
                        End If
                    Else
                        Exit For
                    End If
                Next NS4
            Next NS2
        Next NS1


        ' SelAngle and DhA are sized to the final count, so DihAngleCalc can index them 1 to ntda.
        ReDim SelAngle(ntda)
        ReDim DhA(ntda)
        Form2.ListBox4.Items.Clear()
        Form2.ListBox4.Items.Add("Número total de ângulos diedros (ntda) = " & ntda)

        For NS1 = 1 To ntda
            Form2.ListBox4.Items.Add("N = " & NS1 & "(vai de 1 a ntda)")
            naux = ""
            For NS2 = 1 To 4
                Form2.ListBox4.Items.Add("G = " & NS2 & "(vai de 1 a 4)")
                If NS2 > 1 Then naux = naux + ","
                naux1 = Str(DS(NS1, NS2))
                Form2.ListBox4.Items.Add("Str(DS(" & NS1 & "," & NS2 & ")) = " & Str(DS(NS1, NS2)))
                ' Str gives a leading space, and one more space is added for single-digit atom
                ' numbers so that the columns line up.
                If DS(NS1, NS2) < 10 Then naux1 = " " + naux1
                naux = naux + naux1
                Form2.ListBox4.Items.Add(naux)
            Next
        Next
        ' DihAngleCalc reads DS, ntda and the coordinates xc/yc/zc, and fills DhA.
        DihAngleCalc()   'Em Form1
    End Sub

    '                       *** Form1.DihAngleCalc ***
    Public Sub DihAngleCalc()
        'Calcular os ângulos diedros em uma estrutura
        Dim NS1 As Short
        Dim X1(4), Y1(4), Z1(4) As Double
        Dim dst(4, 4), DSQ(4, 4) As Double
        Dim AA, DdAB, DdBC, DdAC As Double
        Dim Dih1, Dih2, Dih3 As Double
        Dim dAB, dCD As Double
        Dim NS2 As Short
        Dim IG As Short
        Dim naux, naux1 As String
        Dim NPS As Double
        Dim INTh As Short
        ' The dihedral comes from distances only. The angles at C and B give each end atom's
        ' offset along and across the B–C axis, and the angle between the two cross-axis offsets
        ' is the dihedral. The result is unsigned, from 0 to 180 degrees.
        For NS1 = 1 To ntda                           'Para cada ângulo diedro...
            For NS2 = 1 To 4                           '(1=A; 2=B; 3=C; 4=D)
                X1(NS2) = xc(DS(NS1, NS2))             'X1 é a coordenada x do átomo NS2
                Y1(NS2) = yc(DS(NS1, NS2))             'Y1 é a coordenada y do átomo NS2
                Z1(NS2) = zc(DS(NS1, NS2))             'Z1 é a coordenada z do átomo NS2
            Next NS2
            ' dst holds squared distances and DSQ plain distances, and only for i < j, which
            ' covers every pair used below.
            For NS2 = 1 To 4
                For IG = NS2 + 1 To 4
                    dst(NS2, IG) = (X1(IG) - X1(NS2)) ^ 2 + (Y1(IG) - Y1(NS2)) ^ 2 + (Z1(IG) - Z1(NS2)) ^ 2
                    DSQ(NS2, IG) = Math.Sqrt(dst(NS2, IG))
                Next IG
            Next NS2

            ' Law of cosines in triangle B-C-D gives the cosine of the angle at C.
            AA = (dst(3, 4) + dst(2, 3) - dst(2, 4)) / (2 * DSQ(3, 4) * DSQ(2, 3))
            ' Three atoms in a line may round AA to just below -1, where the Sqrt term has no value;
            ' it is taken as -1, an angle of pi.
            If AA < -1 Then AA = -1
            ' Atan(-x/Sqrt(1-x²)) + π/2 equals arccos x. At x = -1 the division gives +Infinity,
            ' whose Atan is π/2, so the result is π.
            Do
                If AA < 1 Then
                    Dih1 = Math.Atan(-AA / Math.Sqrt(-AA * AA + 1)) + 2 * Math.Atan(1)              'ArcTg x = Atan(x/Sqr(-x*x + 1)) + 2*Atan(1)
                    Exit Do
                    'G1=ArcTg((d34+dC²-d24)/(2d34*dC))
                Else
                    ' A value at or above 1 from rounding is lowered by a ten-millionth of itself
                    ' until it falls below 1. For example, 1.0000000001 becomes about 0.9999999,
                    ' giving an angle near 0.
                    AA = AA - AA / 10000000
                End If
            Loop
            ' dCD is D's distance from the B–C axis; DdAC is how far D projects beyond C along
            ' that axis.
            dCD = DSQ(3, 4) * Math.Sin(pi - Dih1)
            DdAC = DSQ(3, 4) * Math.Cos(pi - Dih1)
            ' Same law-of-cosines step for the angle at B in triangle A-B-C, giving A's offset
            ' across the axis (dAB) and beyond B along it (DdAB).
            AA = (dst(1, 2) + dst(2, 3) - dst(1, 3)) / (2 * DSQ(1, 2) * DSQ(2, 3))
            If AA < -1 Then AA = -1
            Do
                If AA < 1 Then
                    Dih2 = Math.Atan(-AA / Math.Sqrt(-AA * AA + 1)) + 2 * Math.Atan(1)
                    Exit Do
                Else
                    AA = AA - AA / 10000000
                End If
            Loop
            dAB = DSQ(1, 2) * Math.Sin(pi - Dih2)
            DdAB = DSQ(1, 2) * Math.Cos(pi - Dih2)
            ' Axial separation of A and D: the overhang past B, plus the B–C length, plus the
            ' overhang past C.
            DdBC = DdAC + DSQ(2, 3) + DdAB
            ' Removing the squared axial separation from |AD|² leaves the squared distance between
            ' A and D as seen looking down the B–C axis.
            DdAC = dst(1, 4) - DdBC ^ 2
            ' Law of cosines between the two cross-axis offsets. For B=(0,0,0), C=(1,0,0),
            ' A=(0,1,0), D=(1,-1,0): both offsets are 1, DdBC = 1, DdAC = 5 - 1 = 4, so AA =
            ' (1+1-4)/2 = -1 and the dihedral is 180°.
            AA = (dAB ^ 2 + dCD ^ 2 - DdAC) / (2 * dAB * dCD)
            If AA < -1 Then AA = -1
            Do
                If AA < 1 Then
                    Dih3 = Math.Atan(-AA / Math.Sqrt(-AA * AA + 1)) + 2 * Math.Atan(1)
                    Exit Do
                Else
                    AA = AA - AA / 10000000
                End If
            Loop
            DhA(NS1) = Dih3 * 180 / pi
        Next NS1

        ' Rows are added only when at least one dihedral exists, and each row NS1-1 then receives
        ' the number, the atom chain and the rounded angle.
        Form2.DataGridView2.Rows.Clear()
        If ntda > 0 Then Form2.DataGridView2.Rows.Add(ntda)
        For NS1 = 1 To ntda
            naux = ""
            ' Rounds half up to two decimals. For 59.876, NPS = 5987.6, INTh becomes 5988 and the
            ' text is 59.88. The largest angle, 180, gives 18000, which fits in a Short.
            NPS = 100 * DhA(NS1)
            INTh = Int(NPS)
            If NPS - INTh >= 0.5 Then INTh = INTh + 1
            naux1 = Str(INTh / 100)
            ' Angles below 100 get extra leading spaces so that the integer part right-aligns with
            ' three-digit angles.
            If DhA(NS1) < 100 Then
                If DhA(NS1) < 1 Then
                    naux1 = "   " + naux1
                ElseIf DhA(NS1) < 10 Then
                    naux1 = "  " + naux1
                Else
                    naux1 = " " + naux1
                End If
            End If
            ' Pads the right so that all texts are 7 characters long: " 180" (length 4) gains
            ' three spaces, and " 120.5" (length 6) gains one.
            If Len(naux1) < 7 Then
                If Len(naux1) = 4 Then
                    naux1 = naux1 + "   "
                ElseIf Len(naux1) = 6 Then
                    naux1 = naux1 + " "
                End If
            End If
            naux = naux + naux1 + "  "
            naux1 = ""
            ' naux1 is reused here for the chain text, for example "1 - 2 - 3 - 4", shown in both
            ' the list box and the grid.
            For NS2 = 1 To 4
                naux1 = naux1 & DS(NS1, NS2)
                If NS2 < 4 Then naux1 = naux1 + " - "
            Next NS2
            Form2.ListBox4.Items.Add("Ângulo diedro entre os átomos " + naux1 + ":")
            Form2.ListBox4.Items.Add(naux)
            Form2.ListBox4.Items.Add("DhA(" & NS1 & ") = " & DhA(NS1))
            Form2.DataGridView2.Rows(NS1 - 1).Cells(0).Value = NS1
            Form2.DataGridView2.Rows(NS1 - 1).Cells(1).Value = naux1
            Form2.DataGridView2.Rows(NS1 - 1).Cells(2).Value = Math.Round(DhA(NS1), 2)
        Next NS1
    End Sub

    Private Sub OpenToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        ' The toolbar open button runs exactly the menu's open handler.
        OpenToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' When Rando is on, the ToolStripButton10 handler runs before Form2 is shown and brought
        ' to front.
        If Rando = True Then ToolStripButton10_Click(sender, e)
        Form2.Show()
        Form2.Activate()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Toggles the crosshair and redraws, so the change shows at once.
        If CrossHair = True Then
            CrossHair = False
        Else
            CrossHair = True
        End If
        DisplayStructure()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Keeps the menu item's check mark in step with DispN before redrawing.
        If DispN = True Then
            DispN = False
            ShowAtomNumbersInAdditionToolStripMenuItem.Checked = False
        Else
            DispN = True
            ShowAtomNumbersInAdditionToolStripMenuItem.Checked = True
        End If
        DisplayStructure()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

#Region "Girando "

    Private Sub ToolStripButton4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton4.MouseDown
        ' ModifierKeys holds Shift, Control and Alt in bits 16, 17 and 18, so dividing by 65536
        ' gives 1 only when Shift alone is held.
        Dim Key As Short = Control.ModifierKeys \ 65536
        Delay = 0
        Timer4.Enabled = True
        Timer2.Enabled = False
        thetazerotemp = thetazero
        ' Left button steps π/20 (9°) and right button π/72 (2.5°); with Shift these become π/100
        ' (1.8°) and π/360 (0.5°). The previous step and Rando are saved for restoring at release.
        thetazero = pi / 20
        If e.Button = MouseButtons.Right Then thetazero = pi / 72
        If Key = 1 Then thetazero = thetazero / 5
        Randotemp = Rando
        Rando = False
        ' IndTim records which rotation Timer3 should repeat, and one step is taken at once so
        ' that a short click still rotates.
        IndTim = 0
        RotXY(-1)
    End Sub

    ''' <summary>
    ''' Stops both repeat timers; the saved step, Rando and Timer2 come back only when
    ''' ToolStripButton10 shows "Stop".
    ''' </summary>
    Private Sub ToolStripButton4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton4.MouseUp
        Dim Key As Short = Control.ModifierKeys \ 65536
        Timer3.Enabled = False
        Timer4.Enabled = False
        If ToolStripButton10.Text = "Stop" Then
            thetazero = thetazerotemp
            Rando = Randotemp
            Timer2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same press sequence as ToolStripButton4, but with IndTim 1, rotating in the XY plane the
    ''' other way.
    ''' </summary>
    Private Sub ToolStripButton5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton5.MouseDown
        Dim Key As Short = Control.ModifierKeys \ 65536
        Delay = 0
        Timer4.Enabled = True
        Timer2.Enabled = False
        thetazerotemp = thetazero
        thetazero = pi / 20
        If e.Button = MouseButtons.Right Then thetazero = pi / 72
        If Key = 1 Then thetazero = thetazero / 5
        Randotemp = Rando
        Rando = False
        IndTim = 1
        RotXY(1)
    End Sub

    Private Sub ToolStripButton5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton5.MouseUp
        Dim Key As Short = Control.ModifierKeys \ 65536
        Timer3.Enabled = False
        Timer4.Enabled = False
        If ToolStripButton10.Text = "Stop" Then
            thetazero = thetazerotemp
            Rando = Randotemp
            Timer2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same press sequence with IndTim 2 and RotXZ(1).
    ''' </summary>
    Private Sub ToolStripButton6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton6.MouseDown
        Dim Key As Short = Control.ModifierKeys \ 65536
        Delay = 0
        Timer4.Enabled = True
        Timer2.Enabled = False
        thetazerotemp = thetazero
        thetazero = pi / 20
        If e.Button = MouseButtons.Right Then thetazero = pi / 72
        If Key = 1 Then thetazero = thetazero / 5
        Randotemp = Rando
        Rando = False
        IndTim = 2
        RotXZ(1)
    End Sub

    Private Sub ToolStripButton6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton6.MouseUp
        Dim Key As Short = Control.ModifierKeys \ 65536
        Timer3.Enabled = False
        Timer4.Enabled = False
        If ToolStripButton10.Text = "Stop" Then
            thetazero = thetazerotemp
            Rando = Randotemp
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub ToolStripButton7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton7.MouseDown
        Dim Key As Short = Control.ModifierKeys \ 65536
        Delay = 0
        Timer4.Enabled = True
        Timer2.Enabled = False
        thetazerotemp = thetazero
        thetazero = pi / 20
        If e.Button = MouseButtons.Right Then thetazero = pi / 72
        If Key = 1 Then thetazero = thetazero / 5
        Randotemp = Rando
        Rando = False
        ' Only this button sets Girando while it is held; its MouseUp clears the flag.
        Girando = True
        IndTim = 3
        RotXZ(-1)
    End Sub

    Private Sub ToolStripButton7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton7.MouseUp
        Dim Key As Short = Control.ModifierKeys \ 65536
        Timer3.Enabled = False
        Timer4.Enabled = False
        Girando = False
        If ToolStripButton10.Text = "Stop" Then
            thetazero = thetazerotemp
            Rando = Randotemp
            Timer2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same press sequence with IndTim 4 and RotYZ(-1); ToolStripButton9 uses IndTim 5 and
    ''' RotYZ(1).
    ''' </summary>
    Private Sub ToolStripButton8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton8.MouseDown
        Dim Key As Short = Control.ModifierKeys \ 65536
        Delay = 0
        Timer4.Enabled = True
        Timer2.Enabled = False
        thetazerotemp = thetazero
        thetazero = pi / 20
        If e.Button = MouseButtons.Right Then thetazero = pi / 72
        If Key = 1 Then thetazero = thetazero / 5
        Randotemp = Rando
        Rando = False
        IndTim = 4
        RotYZ(-1)
    End Sub

    Private Sub ToolStripButton8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton8.MouseUp
        Dim Key As Short = Control.ModifierKeys \ 65536
        Timer3.Enabled = False
        Timer4.Enabled = False
        If ToolStripButton10.Text = "Stop" Then
            thetazero = thetazerotemp
            Rando = Randotemp
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub ToolStripButton9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton9.MouseDown
        Dim Key As Short = Control.ModifierKeys \ 65536
        Delay = 0
        Timer4.Enabled = True
        Timer2.Enabled = False
        thetazerotemp = thetazero
        thetazero = pi / 20
        If e.Button = MouseButtons.Right Then thetazero = pi / 72
        If Key = 1 Then thetazero = thetazero / 5
        Randotemp = Rando
        Rando = False
        IndTim = 5
        RotYZ(1)
    End Sub

    Private Sub ToolStripButton9_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton9.MouseUp
        Dim Key As Short = Control.ModifierKeys \ 65536
        Timer3.Enabled = False
        Timer4.Enabled = False
        If ToolStripButton10.Text = "Stop" Then
            thetazero = thetazerotemp
            Rando = Randotemp
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Repeats the step picked by the pressed button: 0 and 1 are XY (-1, +1), 2 and 3 are XZ
        ' (+1, -1), and 4 and 5 are YZ (-1, +1).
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

    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Gives a hold delay: Delay is reset on each press, and on the second tick repeating hands
        ' over to Timer3, so a quick click gives a single step.
        Delay = Delay + 1
        If Delay = 2 Then
            Timer3.Enabled = True
            Timer4.Enabled = False
        End If
    End Sub

#End Region
    'Plano

#End Region
#End Region

End Class
