' Reads a single-structure MMX coordinate file, chosen in OpenFileDialog1, into the form's shared
' arrays and prepares it for drawing. LerData2 first scans the whole file for a later "MMX #"
' header and refuses multi-structure files. It then rereads the file from the start, taking the
' header counts, the chain rows into ncp/nvcp, the extra bond pairs into Lig1/Lig2, and then each
' atom's coordinates, type and extra-bond field, echoing every value to ListBox1 and SCopy. After
' closing the file it calls DihAngle and PrepDispStrucAntiga, which scales the coordinates to
' picture-box pixels and gives each atom type a symbol and radius. Arrays are 1-based and element
' 0 is unused.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

    Sub LerData2()
        Dim coAt, coLig, ibcp, ii, j As Short
        Dim NVezes, NDAux As Integer
        Dim STitle As String
        Dim Z1, Msg As Object
        Dim Line1, Aux As String
        '-----------------------------------------------------
        FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
        STitle = OpenFileDialog1.SafeFileName
        Text = My.Application.Info.Title & " - [" & STitle & "]"
        '-----Descobrir se ele que é múltiplo -------------------
        Z1 = ""
        NVezes = 1
        ' The first 82 characters are taken as the header, and the Input that follows consumes one
        ' more field, so the scan below starts past the first header.
        Line1 = InputString(1, 82)
        Input(1, Z1)
        ' A file that does not start with "MMX #" is treated as single-structure and goes straight
        ' to the full read.
        If Mid(Line1, 1, 5) <> "MMX #" Then GoTo L2
        GoTo L1
L0:     Line1 = LineInput(1)
        If Mid(Line1, 1, 5) = "MMX #" Then
            ' NVezes takes the number in columns 6-10 of each later header, so the last header
            ' seen decides; with only the first header it stays 1.
            NVezes = Val(Mid(Line1, 6, 5))
            Input(1, Z1)
        End If
L1:     If Not EOF(1) Then GoTo L0
L2:     If NVezes > 1 Then GoTo Cancela
        GoTo Continua
Cancela: FileClose(1)
        Msg = "This is a multiple Structures File," & vbCrLf & "not supported by this program." & vbCrLf & "Sorry!"
        MsgBox(Msg, MsgBoxStyle.Critical, "Multiple Structures File")
        Exit Sub
        '------------------------------------------------------------------
Continua:
        ' Closing and reopening restarts the sequential read at the first line for the second
        ' pass.
        FileClose(1)
        ListBox1.Items.Clear()
        SCopy = ""
        FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
        Line1 = LineInput(1)
        ' NAtom comes from columns 61-65 of the first line; a blank field gives 0, which leaves
        ' the atom loop empty.
        NAtom = Val(Mid(Line1, 61, 5))
        ListBox1.Items.Add("NAtom = " & NAtom)
        SCopy = SCopy & "NAtom = " & NAtom & vbCrLf
        Line1 = LineInput(1) : Line1 = LineInput(1)
        If Mid(Line1, 1, 1) = "F" Then Line1 = LineInput(1)
        NLC = Val(Mid(Line1, 1, 5))
        ListBox1.Items.Add("NLC = " & NLC & " (número de linhas de cadeia no arquivo)")
        SCopy = SCopy & "NLC = " & NLC & " (número de linhas de cadeia no arquivo)" & vbCrLf
        ' NLC comes from columns 1-5 and NSC from columns 26-30 of that counts line.
        NSC = Val(Mid(Line1, 26, 5))
        ListBox1.Items.Add("NSC = " & NSC & " (número de átomos ligados à cadeia principal)")
        SCopy = SCopy & "NSC = " & NSC & " (número de átomos ligados à cadeia principal)" & vbCrLf
        If NLC > 0 Then
            ReDim ncp(NLC, 16) : ReDim nvcp(NLC)
            ' Each chain row supplies exactly 16 fields; zeros are dropped and the rest packed to
            ' the left, e.g. 3 7 0 0 5 then zeros gives ncp(k,1..3) = 3, 7, 5 and nvcp(k) = 3.
            For coLig = 1 To NLC
                ibcp = 0
                For ii = 1 To 16
                    Input(1, Z1)
                    ListBox1.Items.Add("Para N = " & ii & ", X = " & Z1)
                    SCopy = SCopy & "Para N = " & ii & ", X = " & Z1 & vbCrLf
                    If Z1 <> 0 Then
                        ibcp = ibcp + 1
                        ncp(coLig, ibcp) = Z1
                        ListBox1.Items.Add("ncp(" & coLig & "," & ibcp & ") = " & Z1)
                        SCopy = SCopy & "ncp(" & coLig & "," & ibcp & ") = " & Z1 & vbCrLf
                    End If
                Next
                nvcp(coLig) = ibcp
            Next
        End If
        If NSC > 0 Then
            ReDim Lig1(NSC) : ReDim Lig2(NSC)
            For j = 1 To NSC
                Input(1, Z1)
                Lig1(j) = Z1
                ListBox1.Items.Add("Lig1(" & j & ") = " & Lig1(j))
                SCopy = SCopy & "Lig1(" & j & ") = " & Lig1(j) & vbCrLf
                Input(1, Z1)
                Lig2(j) = Z1
                ListBox1.Items.Add("Lig2(" & j & ") = " & Lig2(j))
                SCopy = SCopy & "Lig2(" & j & ") = " & Lig2(j) & vbCrLf
            Next
        End If
        ' Every per-atom array is sized NAtom so atom n sits at index n.
        ReDim xc(NAtom)
        ReDim xd(NAtom)
        ReDim yc(NAtom)
        ReDim yd(NAtom)
        ReDim zc(NAtom)
        ReDim zd(NAtom)
        ReDim xds(NAtom)
        ReDim yds(NAtom)
        ReDim zds(NAtom)
        ReDim Typ1(NAtom)
        ReDim Typ2(NAtom)
        ReDim axb(NAtom)
        ReDim nxb(NAtom)
        For coAt = 1 To NAtom
            ' Atoms come two to a line. For each odd atom the whole line is read into Line1 and
            ' the position restored with Seek. The field Inputs still read that line, while Line1
            ' stays available for the even atom after it.
            If coAt / 2 <> Int(coAt / 2) Then
                NDAux = Seek(1)
                Line1 = LineInput(1)
                Seek(1, NDAux)
            End If
            Input(1, Z1) : xc(coAt) = Z1
            ' y and z are sign-flipped on reading; all later layout uses the negated values.
            Input(1, Z1) : yc(coAt) = -Z1
            Input(1, Z1) : zc(coAt) = -Z1
            Input(1, Z1)
            ' A type field of 4 or more characters means it ran into its neighbour. The type is
            ' then cut from fixed columns of the saved line: 31-35 for the first atom on the line,
            ' 71-75 for the second.
            If Len(Z1) < 4 Then
                Typ1(coAt) = Z1
            Else
                If coAt / 2 <> Int(coAt / 2) Then
                    Aux = Mid(Line1, 31, 5)
                Else
                    Aux = Mid(Line1, 71, 5)
                End If
                Typ1(coAt) = Val(Aux)
            End If
            Input(1, Z1)
            ' Leading non-digit characters are stripped from the fifth field before it is split.
            While Asc(Mid(Z1, 1, 1)) < Asc("0") Or Asc(Mid(Z1, 1, 1)) > Asc("9")
                Z1 = Mid(Z1, 2)
            End While
            Dim Z2 As String
            ' Str gives the field's number text and the leading sign space is removed, so le
            ' counts digits without any leading zeros.
            Z2 = Str(Z1)
            If Mid(Z2, 1, 1) = " " Then Z2 = Mid(Z2, 2)
            Dim le, a, b As Int16
            le = Len(Z2) : a = le - 2 : b = le - 1
            ListBox1.Items.Add("X = " & Z1)
            ListBox1.Items.Add("Z$ = " & Z2)
            ListBox1.Items.Add("le = " & le)
            ListBox1.Items.Add("a = " & a)
            ListBox1.Items.Add("B = " & b)
            If le > 1 Then
                For ii = 1 To le
                    ListBox1.Items.Add("Mid(Z$, " & ii & ", 1) = " & Mid(Z2, ii, 1))
                Next
                ' The last two characters of the field give nxb and those before them give axb;
                ' e.g. "12303" gives le 5, a 3 and b 4, so axb = 123 and nxb = 3. A one-digit
                ' field sets both to zero.
                axb(coAt) = Val(Mid(Z1, 1, a))
                nxb(coAt) = Val(Mid(Z1, b, 2))
            Else
                axb(coAt) = 0
                nxb(coAt) = 0
            End If
            Aux = "axb(" & coAt & ") = " & axb(coAt)
            Z2 = "nxb(" & coAt & ") = " & nxb(coAt)
            ListBox1.Items.Add(Z2 & ". nxb(N) é o número de extra bonds do átomo N")
            ListBox1.Items.Add(Aux & ". axb(N) é o # do átomo para o qual são as ligações extras")
            SCopy = SCopy & Z2 & vbCrLf
            SCopy = SCopy & Aux & vbCrLf
        Next

        FileClose(1)

        ' Runs only once the file is closed and every per-atom array is filled.
        DihAngle()

        PrepDispStrucAntiga()
        '-----------------------
        If Not PrimeiraLeitura Then DisplayStructure()
    End Sub

    ''' <summary>
    ''' Converts xc/yc/zc into pixel positions xd/yd/zd, with copies in xds/yds/zds, and assigns
    ''' display data from Typ1. When FromDmx is True it only computes the bounds and hands layout to
    ''' AjustarJanela, leaving Sy, Rad and RadOrig untouched.
    ''' </summary>
    Sub PrepDispStrucAntiga()
        Dim i As Int16
        If Not FromDmx Then ReDim Sy(NAtom) : ReDim Rad(NAtom) : ReDim RadOrig(NAtom)
        If AtSizMult = 0 Then AtSizMult = AtSizMultDefault
        ' The starting extremes assume coordinates between -100 and 1000; a value outside that
        ' range never replaces the start value.
        xmax = -100 : ymax = -100 : zmax = -100 : xmin = 1000 : ymin = 1000 : zmin = 1000
        DataGridView1.Rows.Clear()
        ' Grid row i-1 shows atom number i.
        DataGridView1.Rows.Add(NAtom)
        For i = 1 To NAtom
            DataGridView1.Rows(i - 1).Cells(0).Value = i
            If xc(i) > xmax Then xmax = xc(i)
            If yc(i) > ymax Then ymax = yc(i)
            If zc(i) > zmax Then zmax = zc(i)
            If xc(i) < xmin Then xmin = xc(i)
            If yc(i) < ymin Then ymin = yc(i)
            If zc(i) < zmin Then zmin = zc(i)
        Next
        difmaxX = Math.Abs(xmax - xmin)
        difmaxY = Math.Abs(ymax - ymin)
        difmaxZ = Math.Abs(zmax - zmin)
        ' maxL is the largest extent over the three axes, so the longest side first fills 70% of
        ' the picture width; e.g. width 400 and maxL 10 give MultXYZ 28.
        maxL = difmaxX
        If difmaxY > maxL Then maxL = difmaxY
        If difmaxZ > maxL Then maxL = difmaxZ
        If FromDmx Then
            AjustarJanela()
        Else
            MultXYZ = 0.7 * PictureBox1.Width / maxL
' This centres the middle of the bounding box at half the picture width, y at half its height.
' Example: width 400, MultXYZ 20, xmin -3 and xmax 5 give DispAdd(1) = 200 - 20*1 = 180.
L2:         DispAdd(1) = PictureBox1.Width / 2 - MultXYZ * (xmin + xmax) / 2
            DispAdd(2) = PictureBox1.Height / 2 - MultXYZ * (ymin + ymax) / 2
            ' Depth is centred on half the width as well.
            DispAdd(3) = PictureBox1.Width / 2 - MultXYZ * (zmin + zmax) / 2
            For i = 1 To NAtom
                xd(i) = xc(i) * MultXYZ + DispAdd(1)
                yd(i) = yc(i) * MultXYZ + DispAdd(2)
                zd(i) = zc(i) * MultXYZ + DispAdd(3)
                xds(i) = xd(i)
                yds(i) = yd(i)
                zds(i) = zd(i)
                ListBox1.Items.Add("xc(" & i & ") = " & xc(i))
                ListBox1.Items.Add("yc(" & i & ") = " & yc(i))
                ListBox1.Items.Add("zc(" & i & ") = " & zc(i))
            Next
            For i = 1 To NAtom
                ' If any atom lies within 28 pixels of an edge, the scale shrinks by 10% and all
                ' positions are recomputed from L2. This repeats until every atom fits, and each
                ' pass adds its coordinate lines to ListBox1 again.
                If xd(i) < 28 Or xd(i) > PictureBox1.Width - 28 Or yd(i) < 28 Or _
                                    yd(i) > PictureBox1.Height - 28 Then
                    MultXYZ = 0.9 * MultXYZ
                    GoTo L2
                End If
            Next

            ReDim ImgDatIndex(NAtom)
            ReDim OldImgDatIndex(NAtom)
            ReDim NewImgDatIndex(NAtom)
            ReDim AtomBlink(NAtom)
            For i = 1 To NAtom
                ' Typ1 codes map to an image index, symbol and radius, and unlisted codes get
                ' index 12 and "?". Rad is always RadOrig times AtSizMult, so RadOrig keeps the
                ' unscaled size.
                If Typ1(i) <= 4 Or Typ1(i) = 22 Then
                    ImgDatIndex(i) = 0 : Sy(i) = "C"
                    RadOrig(i) = RadCarbon : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 29 Then
                    ImgDatIndex(i) = 0 : Sy(i) = "C."
                    RadOrig(i) = RadCarbon : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 30 Then
                    ImgDatIndex(i) = 0 : Sy(i) = "C+"
                    RadOrig(i) = RadCarbon : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 48 Then
                    ImgDatIndex(i) = 0 : Sy(i) = "C-"
                    RadOrig(i) = RadCarbon : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 5 Or Typ1(i) = 21 Or Typ1(i) = 23 Or Typ1(i) = 24 Or Typ1(i) = 28 Then
                    ImgDatIndex(i) = 1 : Sy(i) = "H"
                    RadOrig(i) = RadHydrogen : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 6 Or Typ1(i) = 7 Then
                    ImgDatIndex(i) = 2 : Sy(i) = "O"
                    RadOrig(i) = RadOxygen : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 20 Then
                    ImgDatIndex(i) = 3 : Sy(i) = ":"
                    RadOrig(i) = RadElecPair : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 9 Or Typ1(i) = 10 Or Typ1(i) = 37 Or Typ1(i) = 8 Then
                    ImgDatIndex(i) = 4 : Sy(i) = "N"
                    RadOrig(i) = RadNitrogen : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 15 Or Typ1(i) = 17 Or Typ1(i) = 18 Then
                    ImgDatIndex(i) = 5 : Sy(i) = "S"
                    RadOrig(i) = RadSulfur : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 11 Then
                    ImgDatIndex(i) = 6 : Sy(i) = "F"
                    RadOrig(i) = RadFluorine : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 12 Then
                    ImgDatIndex(i) = 7 : Sy(i) = "Cl"
                    RadOrig(i) = RadChlorine : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 13 Then
                    ImgDatIndex(i) = 8 : Sy(i) = "Br"
                    RadOrig(i) = RadBromine : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 14 Then
                    ImgDatIndex(i) = 9 : Sy(i) = "I"
                    RadOrig(i) = RadIodine : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 25 Then
                    ImgDatIndex(i) = 10 : Sy(i) = "P"
                    RadOrig(i) = RadPhosphorus : Rad(i) = RadOrig(i) * AtSizMult
                ElseIf Typ1(i) = 80 Then
                    ImgDatIndex(i) = 11 : Sy(i) = "Cu"
                    RadOrig(i) = RadCopper : Rad(i) = RadOrig(i) * AtSizMult
                Else
                    ImgDatIndex(i) = 12 : Sy(i) = "?"
                    RadOrig(i) = RadOther : Rad(i) = RadOrig(i) * AtSizMult
                End If
                ' The symbol goes into Form2's grid, which must already hold at least NAtom rows;
                ' this form's grid only gets atom numbers.
                Form2.DataGridView1.Rows(i - 1).Cells(1).Value = Sy(i)
            Next
        End If
    End Sub

End Class
