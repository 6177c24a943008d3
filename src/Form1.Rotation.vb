' Rotates the screen coordinates of the atoms about the centre of PictureBox1 in the xy, xz or yz
' plane and then redraws them. It also works out each atom's bonded neighbours, sorts them by bond
' order, and lists every four-atom bonded chain as a dihedral for DihAngleCalc. The rotations
' share the 1-based xd, yd and zd arrays, which run up to NAtom, and step by u times thetazero.
' DihAngleMud reads the chain and link tables (ncp, nvcp, Lig1, Lig2) and the bond tables (nxb,
' axb). When FromDmx is set, it instead reads NSB, NDB and NTB and their W lists, which must
' already be filled.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts each atom to polar form about the box centre, adds cn, and converts back. Example:
    ''' a 200 by 100 box and an atom at (150, 50) give offsets (50, 0), so theta is 0; with cn = π/2
    ''' it lands at (100, 0), straight above the centre, which means a positive cn turns
    ''' counterclockwise on screen.
    ''' </summary>
    Public Sub RotXY(ByRef u As Short)
        Dim yd1, yd0, xd0, r, theta, cn, cd As Double
        Dim i As Short

        'YD0 e XD0 são (yd, xd) de i (Input)
        'YD1 e XD1 são (yd1, xd1) de j (Output)

        cn = u * thetazero

        For i = 1 To NAtom
            xd0 = xd(i) - PictureBox1.Width / 2
            ' y is flipped so that up is positive, which gives the usual mathematical orientation
            ' for the angle.
            yd0 = PictureBox1.Height / 2 - yd(i)
            ' An atom at the exact centre has no defined angle and skips the rotation maths; it
            ' stays at the centre.
            If xd0 <> 0 Then
                ' Atan only returns angles in (-π/2, π/2), so π is added for points left of
                ' centre, and the line below lifts negative angles into [0, 2π).
                theta = Math.Atan(yd0 / xd0)
                If xd0 < 0 Then theta = theta + Math.PI
            ElseIf yd0 > 0 Then
                theta = Math.PI / 2
            ElseIf yd0 < 0 Then
                theta = 3 * Math.PI / 2
            Else
                r = 0 : yd1 = 0
                GoTo next1
            End If
            If theta < 0 Then theta = 2 * Math.PI + theta
            ' Only one wrap is applied, so a negative cn can leave cd below zero; the cos, tan and
            ' sign formulas below still handle that.
            cd = theta + cn
            If cd > 2 * Math.PI Then cd = cd - 2 * Math.PI
            ' Tan has no value at the two vertical angles, so those cases put the whole radius on
            ' the vertical axis.
            If (cd <> Math.PI / 2) And (cd <> 3 * Math.PI / 2) Then
                ' sqrt(R²/(1+tan²)) equals R·|cos cd|, and multiplying by the sign of cos gives
                ' R·cos cd, so the radius R is kept and yd1 becomes R·sin cd. Example: R = 50 and
                ' cd = π/4 give r ≈ 35.36 and yd1 ≈ 35.36.
                r = Math.Sqrt((Math.Pow(yd0, 2) + Math.Pow(xd0, 2)) / (1 + Math.Pow(Math.Tan(cd), 2))) * Math.Cos(cd) / Math.Abs(Math.Cos(cd))
                yd1 = r * Math.Tan(cd)
            Else
                r = 0
                If cd = Math.PI / 2 Then
                    yd1 = Math.Sqrt(Math.Pow(yd0, 2) + Math.Pow(xd0, 2))
                Else
                    yd1 = -Math.Sqrt(Math.Pow(yd0, 2) + Math.Pow(xd0, 2))
                End If
            End If
next1:
            ' Turns the centred offsets back into screen coordinates, undoing the y flip.
            xd(i) = r + PictureBox1.Width / 2
            yd(i) = PictureBox1.Height / 2 - yd1
        Next

        Call DisplayStructure()

    End Sub

    ''' <summary>
    ''' Uses the same polar method as RotXY, but in the plane of x and depth; yd is left untouched.
    ''' </summary>
    Public Sub RotXZ(ByRef u As Short)
        Dim zd1, zd0, xd0, r, theta, cn, cd As Double
        Dim i As Short

        'ZD0 e XD0 são (zd,xd) de i (Input)
        'ZD1 e XD1 são (zd1,xd1) de j (Output)

        cn = u * thetazero

        For i = 1 To NAtom
            xd0 = xd(i) - PictureBox1.Width / 2
            ' Depth has no box dimension of its own, so it is centred on half the width and
            ' flipped in the same way as y.
            zd0 = PictureBox1.Width / 2 - zd(i)
            If xd0 <> 0 Then
                theta = Math.Atan(zd0 / xd0)
                If xd0 < 0 Then theta = theta + Math.PI
            ElseIf zd0 > 0 Then
                theta = Math.PI / 2
            ElseIf zd0 < 0 Then
                theta = 3 * Math.PI / 2
            Else
                r = 0 : zd1 = 0
                GoTo next1
            End If
            If theta < 0 Then theta = 2 * Math.PI + theta
            cd = theta + cn
            If cd > 2 * Math.PI Then cd = cd - 2 * Math.PI
            If (cd <> Math.PI / 2) And (cd <> 3 * Math.PI / 2) Then
                r = Math.Sqrt((Math.Pow(zd0, 2) + Math.Pow(xd0, 2)) / (1 + Math.Pow(Math.Tan(cd), 2))) * Math.Cos(cd) / Math.Abs(Math.Cos(cd))
                zd1 = r * Math.Tan(cd)
            Else
                r = 0
                If cd = Math.PI / 2 Then
                    zd1 = Math.Sqrt(Math.Pow(zd0, 2) + Math.Pow(xd0, 2))
                Else
                    zd1 = -Math.Sqrt(Math.Pow(zd0, 2) + Math.Pow(xd0, 2))
                End If
            End If
next1:
            xd(i) = r + PictureBox1.Width / 2
            ' The flip is undone, so zd returns to the same width-centred scale.
            zd(i) = PictureBox1.Width / 2 - zd1
        Next

        Call DisplayStructure()

    End Sub

    ''' <summary>
    ''' The depth offset serves as the horizontal axis of the polar step, so r becomes the new depth
    ''' and xd is left untouched.
    ''' </summary>
    Public Sub RotYZ(ByRef u As Short)
        Dim yd1, zd0, yd0, r, theta, cn, cd As Double
        Dim i As Short

        'ZD0 e YD0 são (zd,yd) de i (Input)
        'ZD1 e YD1 são (zd1,yd1) de j (Output)

        cn = u * thetazero

        For i = 1 To NAtom
            zd0 = PictureBox1.Width / 2 - zd(i)
            yd0 = PictureBox1.Height / 2 - yd(i)
            If zd0 <> 0 Then
                theta = Math.Atan(yd0 / zd0)
                If zd0 < 0 Then theta = theta + Math.PI
            ElseIf yd0 > 0 Then
                theta = Math.PI / 2
            ElseIf yd0 < 0 Then
                theta = 3 * Math.PI / 2
            Else
                r = 0 : yd1 = 0
                GoTo next1
            End If
            If theta < 0 Then theta = 2 * Math.PI + theta
            cd = theta + cn
            If cd > 2 * Math.PI Then cd = cd - 2 * Math.PI
            If (cd <> Math.PI / 2) And (cd <> 3 * Math.PI / 2) Then
                r = Math.Sqrt((Math.Pow(yd0, 2) + Math.Pow(zd0, 2)) / (1 + Math.Pow(Math.Tan(cd), 2))) * Math.Cos(cd) / Math.Abs(Math.Cos(cd))
                yd1 = r * Math.Tan(cd)
            Else
                r = 0
                If cd = Math.PI / 2 Then
                    yd1 = Math.Sqrt(Math.Pow(yd0, 2) + Math.Pow(zd0, 2))
                Else
                    yd1 = -Math.Sqrt(Math.Pow(yd0, 2) + Math.Pow(zd0, 2))
                End If
            End If
next1:
            ' r goes back into zd here, not into xd, undoing the flip applied when zd0 was formed.
            zd(i) = PictureBox1.Width / 2 - r
            yd(i) = PictureBox1.Height / 2 - yd1
        Next

        Call DisplayStructure()

    End Sub

    ''' <summary>
    ''' Dihedrals are found only as chains through the merged single, double and triple neighbour
    ''' lists, so the output depends on the bond classification that comes first.
    ''' </summary>
    Public Sub DihAngleMud()
        Dim i, k, j, m, P, l As Short
        Dim S, T, U As String

        ' When FromDmx is true, this whole block is skipped and only the merge below runs, using
        ' the NSB to WTB data already present.
        If FromDmx = False Then

            'Encontrando os substituintes de cada átomo
            ReDim NSubst(NAtom)
            ' The second dimension of 4 allows at most four neighbours per atom; a fifth would
            ' index out of range.
            ReDim QSubst(NAtom, 4)
            ' ReDim resets these counters to zero, so the increments below count from zero.
            ReDim NSB(NAtom)
            ReDim NDB(NAtom)
            ReDim NTB(NAtom)
            ReDim NPB(NAtom)
            ReDim WSB(NAtom, 4)
            ReDim WDB(NAtom, 4)
            ReDim WTB(NAtom, 4)
            ReDim WPB(NAtom, 4)
            For i = 1 To NAtom
                NSubst(i) = 0
                If NLC > 0 Then
                    For k = 1 To NLC
                        ' Each chain row k lists nvcp(k) atoms in bonded order, so an atom's
                        ' neighbours are the entries beside it. Example: for the chain 3, 7, 9,
                        ' atom 7 gets 3 and 9, while atom 3 gets only 7.
                        For j = 1 To nvcp(k)
                            If ncp(k, j) = i Then
                                If j > 1 Then
                                    NSubst(i) = NSubst(i) + 1
                                    QSubst(i, NSubst(i)) = ncp(k, j - 1)
                                End If
                                If j < nvcp(k) Then
                                    NSubst(i) = NSubst(i) + 1
                                    QSubst(i, NSubst(i)) = ncp(k, j + 1)
                                End If
                            End If
                        Next j
                    Next k
                End If
                If NSC > 0 Then
                    ' Each Lig1/Lig2 pair is one bond, recorded for both of its atoms.
                    For k = 1 To NSC
                        If Lig1(k) = i Then
                            NSubst(i) = NSubst(i) + 1
                            QSubst(i, NSubst(i)) = Lig2(k)
                        End If
                        If Lig2(k) = i Then
                            NSubst(i) = NSubst(i) + 1
                            QSubst(i, NSubst(i)) = Lig1(k)
                        End If
                    Next k
                End If
            Next i

            'Agora identificaremos os substituintes ligados por ligações
            'simples(NSB), duplas(NDB), triplas(NTB) e aromáticas(NPB).
            ListBox2.Items.Clear()
            Form2.DataGridView1.Rows.Clear()
            Form2.DataGridView1.Rows.Add(NAtom)
            ListBox2.Items.Add("Esta é a ListBox2")
            ListBox2.Items.Add("Cada átomo com seus respectivos substituintes")
            For i = 1 To NAtom
                ' The grid rows are 0-based, hence i - 1; the columns hold the atom number,
                ' symbol, neighbour count and neighbour list.
                Form2.DataGridView1.Rows.Item(i - 1).Cells(0).Value = i
                If FromDmx = True Then
                    Form2.DataGridView1.Rows.Item(i - 1).Cells(1).Value = Sy(i)
                End If
                Form2.DataGridView1.Rows.Item(i - 1).Cells(2).Value = NSubst(i)
                T = "" 'String TEXT
                S = "Atom" & Str(i) & " :" & Str(NSubst(i)) & " Subst. [NSubst(" & i & ") = " & NSubst(i) & "]"
                ' SCopy only grows here; nothing in this method clears it.
                SCopy = SCopy & S & vbNewLine
                ListBox2.Items.Add(S)
                U = ""
                For m = 1 To NSubst(i)
                    If m > 1 Then U = U + ", "
                    U = U & Str(QSubst(i, m))
                    T = T + "(QSubst(" & i & ", " & m & ")) = " & QSubst(i, m) & "; "
                Next m
                Form2.DataGridView1.Rows.Item(i - 1).Cells(3).Value = U
                SCopy = SCopy & U & vbNewLine & T & vbNewLine
                ListBox2.Items.Add(U)
                ListBox2.Items.Add(T)
            Next i

            For i = 1 To NAtom
                For m = 1 To NSubst(i)
                    ' A bond is single if neither atom has an nxb entry, or if neither atom names
                    ' the other in axb. Otherwise an nxb of 1 marks it double and 2 marks it
                    ' triple, and a bond that fits none of these joins no list. Example: with
                    ' nxb(5) = 1 and axb(5) = 6, the bond 5–6 is double, while 5–4 stays single.
                    If (nxb(i) = 0 And nxb(QSubst(i, m)) = 0) Or _
                    ((axb(i) <> QSubst(i, m)) And (axb(QSubst(i, m)) <> i)) Then
                        NSB(i) = NSB(i) + 1
                        WSB(i, NSB(i)) = QSubst(i, m)
                    ElseIf nxb(i) = 1 Or nxb(QSubst(i, m)) = 1 Then
                        NDB(i) = NDB(i) + 1
                        WDB(i, NDB(i)) = QSubst(i, m)
                        TemDupla = True
                    ElseIf nxb(i) = 2 Or nxb(QSubst(i, m)) = 2 Then
                        NTB(i) = NTB(i) + 1
                        WTB(i, NTB(i)) = QSubst(i, m)
                        TemTripla = True
                    End If
                Next m
                S = "Number of single bonds: NSB(" & i & ") = " & NSB(i)
            Next i
        End If

        ReDim NSubst(NAtom)
        ReDim QSubst(NAtom, 4)
        For i = 1 To NAtom
            ' The rebuilt list puts single neighbours first, then double, then triple.
            NSubst(i) = NSB(i) + NDB(i) + NTB(i) 'Agora não considerando mais o p
            For m = 1 To NSB(i)
                QSubst(i, m) = WSB(i, m)
            Next m
            For m = 1 To NDB(i)
                QSubst(i, NSB(i) + m) = WDB(i, m)
            Next m
            For m = 1 To NTB(i)
                QSubst(i, NSB(i) + NDB(i) + m) = WTB(i, m)
            Next m
        Next i

        'Agora identificaremos os diedros
        ReDim DS(NAtom * 64, 4)
        ' With at most four neighbours per atom, a start atom yields no more than 4·4·4 = 64
        ' chains, which is why DS is sized NAtom·64.
        ntda = 0
        For i = 1 To NAtom 'Começamos a análise pelo primeiro átomo
            For k = 1 To NSubst(i) 'Analisaremos todos os substituintes desse primivo átomo
                ' A second atom with one neighbour has only i as that neighbour, so no chain can
                ' continue from it.
                If NSubst(QSubst(i, k)) = 1 Then GoTo NextK
                For m = 1 To NSubst(QSubst(i, k)) '2o Substituinte aí passará a ser o 1o átomo
                    If QSubst(QSubst(i, k), m) = i Then GoTo NextM
                    ' Here too, a third atom with one neighbour, which is the second atom, cannot
                    ' supply a fourth atom.
                    If NSubst(QSubst(QSubst(i, k), m)) = 1 Then GoTo NextM
                    For P = 1 To NSubst(QSubst(QSubst(i, k), m)) '3o Substituinte aí passará a ser o 2o átomo
                        ' This stops the fourth atom from stepping back to the second atom.
                        If QSubst(QSubst(QSubst(i, k), m), P) = QSubst(i, k) Then GoTo NextP
                        ntda = ntda + 1
                        DS(ntda, 1) = i
                        DS(ntda, 2) = QSubst(i, k)
                        DS(ntda, 3) = QSubst(QSubst(i, k), m)
                        DS(ntda, 4) = QSubst(QSubst(QSubst(i, k), m), P)
NextP:              Next P
NextM:          Next m
NextK:      Next k
        Next i
        ' Each chain is found from both ends, for example 1-2-3-4 from atom 1 and 4-3-2-1 from
        ' atom 4, so the later row j that matches row i in reverse is deleted.
        For i = 1 To ntda 'Evitando identificação de angláculos de um angulo
            For j = i + 1 To ntda
                l = 0
                For k = 1 To 4
                    ' The scan stops at the first mismatch, so l reaches 4 only when all four
                    ' reversed positions match.
                    If DS(i, k) = DS(j, 5 - k) Then
                        l = l + 1
                        If l = 4 Then
                            'Aqui deveremos excluir o ângulo de número j
                            For m = j To ntda
                                For P = 1 To 4
                                    ' At m = ntda this reads the spare row past the end, which DS
                                    ' has because of its size.
                                    DS(m, P) = DS(m + 1, P)
                                Next P
                            Next m
                            ntda = ntda - 1
                        End If
                    Else
                        Exit For
                    End If
                Next k
            Next j
        Next i

        'Verificação de identificação de diedrais
        ListBox2.Items.Clear()
        ' This second listing shows the merged lists that the dihedral search used.
        Form2.DataGridView1.Rows.Clear()
        Form2.DataGridView1.Rows.Add(NAtom)
        ListBox2.Items.Add("Esta é a ListBox2")
        ListBox2.Items.Add("Cada átomo com seus respectivos substituintes")
        For i = 1 To NAtom
            Form2.DataGridView1.Rows.Item(i - 1).Cells(0).Value = i
            If FromDmx = True Then
                Form2.DataGridView1.Rows.Item(i - 1).Cells(1).Value = Sy(i)
            End If
            Form2.DataGridView1.Rows.Item(i - 1).Cells(2).Value = NSubst(i)
            T = "" 'String TEXT
            S = "Atom" & Str(i) & " :" & Str(NSubst(i)) & " Subst. [NSubst(" & i & ") = " & NSubst(i) & "]"
            SCopy = SCopy & S & vbNewLine
            ListBox2.Items.Add(S)
            U = ""
            For m = 1 To NSubst(i)
                If m > 1 Then U = U + ", "
                U = U & Str(QSubst(i, m))
                T = T + "(QSubst(" & i & ", " & m & ")) = " & QSubst(i, m) & "; "
            Next m
            Form2.DataGridView1.Rows.Item(i - 1).Cells(3).Value = U
            SCopy = SCopy & U & vbNewLine & T & vbNewLine
            ListBox2.Items.Add(U)
            ListBox2.Items.Add(T)
        Next i

        ' Both arrays are sized to the final dihedral count, and ReDim clears what they held
        ' before.
        ReDim SelAngle(ntda)
        ReDim DhA(ntda)

        Form2.ListBox4.Items.Clear()
        Form2.ListBox4.Items.Add("Número total de ângulos diedros (ntda) = " & ntda)
        For i = 1 To ntda
            Form2.ListBox4.Items.Add("N = " & i & "(vai de 1 a ntda)")
            U = ""
            For k = 1 To 4
                Form2.ListBox4.Items.Add("G = " & k & "(vai de 1 a 4)")
                If k > 1 Then U = U + ","
                T = Str(DS(i, k))
                Form2.ListBox4.Items.Add("Str(DS(" & i & "," & k & ")) = " & Str(DS(i, k)))
                ' Str puts a leading space on non-negative numbers, and the extra space pads
                ' single digits so the columns line up.
                If DS(i, k) < 10 Then T = " " + T
                U = U + T
                Form2.ListBox4.Items.Add(U)
            Next k
        Next i

        ' DihAngleCalc receives DS rows 1 to ntda.
        Call DihAngleCalc()

    End Sub

End Class
