Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The start: sets what the drawing reads, makes the picture and the legend boxes, then loads the
    ''' built-in structure the way a .dmx file is loaded.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ind As Integer

        ShowAt = True
        ShowAtomsToolStripMenuItem.Checked = True
        ' Shaded drawing, as ToolStripMenuItem6 sets it.
        Sombrear = True
        SolidColor = False
        ShadowDiv = 3
        ShadowMult = 1
        ToolStripMenuItem6.BackColor = Color.Aquamarine
        LWidth = 10
        DistSepDupla = DistSepDuplaDefault
        DistSepTripla = DistSepTriplaDefault
        thetazero = Math.PI / 20
        ToolStripLabel1.Text = "Bond Width: " & LWidth
        ToolStripLabel2.Text = Int(AtSizMult * 100)

        MainBitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = MainBitmap

        ' Legend boxes, four a row under the background swatches.
        For ind = 1 To 20
            PictureBox2(ind) = New PictureBox
            PictureBox2(ind).Location = New Point(4 + ((ind - 1) Mod 4) * 48, 56 + ((ind - 1) \ 4) * 48)
            PictureBox2(ind).Size = New Size(46, 46)
            Panel2.Controls.Add(PictureBox2(ind))
        Next

        FromDmx = True
        CarregarEstruturaInicialGoyaComCores()
        PrepDispStrucAntiga()
        DihAngleMud()
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Rebuilds, for each slot ind = 1 To ImgDatIndexMax, what DisplayStructure draws the atoms of
    ''' ImgDatIndex ind - 1 with: the shaded sphere (BitMapinho(ind - 1)), the pens of the shaded and
    ''' solid bonds and the solid brush. Slot 18 (look 17) is drawn the same way in BlkColor for the
    ''' blinking atoms.
    ''' </summary>
    Sub DesenhaAtSombrBase()
        Dim ind As Integer

        ReDim BitMapinho(20)
        For ind = 1 To ImgDatIndexMax
            FazerSlot(ind, ColNE(ind), RadNE(ind))
        Next
        FazerSlot(18, BlkColor, RadNE(1))
        ' The grey outline drawn under every bond, wider than the coloured pens.
        hPenCz = New Pen(Color.Gray, LWidth + 2)
        ModifyPens(0)
    End Sub

    ''' <summary>
    ''' One slot of DesenhaAtSombrBase. SombraAt sets ColDark, ColDark1 and ColDark2 of the slot; a
    ''' slot without radius gets no sphere. The shaded bond is drawn from hPenDark2 (outside) to hPen
    ''' (the bright middle), so the widths go down in that order.
    ''' </summary>
    Private Sub FazerSlot(ByVal ind As Integer, ByVal Cor As Integer, ByVal Raio As Integer)
        CompRGBLocal(Cor)
        If Raio > 0 Then SombraAt(CInt(Raio * AtSizMult), ind - 1)
        hPenDark2(ind) = New Pen(ColDark2(ind), LWidth)
        hPenDark1(ind) = New Pen(ColDark1(ind), LWidth * 0.75!)
        hPenDark(ind) = New Pen(ColDark(ind), LWidth * 0.5!)
        hPen(ind) = New Pen(ColorTranslator.FromOle(Cor), LWidth * 0.25!)
        hPenS(ind) = New Pen(ColorTranslator.FromOle(Cor), LWidth)
        hBrush(ind) = New SolidBrush(ColorTranslator.FromOle(Cor))
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        If Rando = True Then ToolStripButton10_Click(sender, e)

        OpenFileDialog1.Filter = "Files from this program (*.dmx)|*.dmx|MMX files (*.mmx)|*.mmx|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        ' A cancelled dialog leaves FileName empty, and nothing is read.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then AbrirEstrutura()
    End Sub

    ''' <summary>
    ''' Reads the file named in OpenFileDialog1: a .dmx file through OpenMydmx2, or OpenMydmx when it
    ''' is in the older layout; any other file as MMX through LerData2.
    ''' </summary>
    Sub AbrirEstrutura()
        Try
            If LCase(System.IO.Path.GetExtension(OpenFileDialog1.FileName)) = ".dmx" Then
                FromDmx = True
                Try
                    OpenMydmx2()
                Catch ex As Exception
                    ' The older layout has no blink fields and may use decimal commas.
                    FileClose(1)
                    OpenMydmx()
                End Try
                PrepDispStrucAntiga()
                DihAngleMud()
            Else
                FromDmx = False
                LerData2()
            End If
        Finally
            ' A file that ends too soon leaves file 1 closed for the next open or save.
            FileClose(1)
        End Try
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Starts and stops the blinking of the atoms listed in AtomBlink(1 To NAtomBlink); Timer5 swaps
    ''' their look with look 17.
    ''' </summary>
    Private Sub ToolStripButton27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton27.Click
        Dim Count As Short

        If Piscando = False Then
            ReDim AtomMarked(NAtomBlink)
            ReDim OldIndexType(NAtom)
            CountAtomsMarked = 0
            For Count = 1 To NAtomBlink
                If AtomBlink(Count) >= 1 And AtomBlink(Count) <= NAtom Then
                    CountAtomsMarked = CountAtomsMarked + 1
                    AtomMarked(CountAtomsMarked) = AtomBlink(Count)
                    OldIndexType(AtomBlink(Count)) = ImgDatIndex(AtomBlink(Count))
                End If
            Next
            BlkColor = Complement(ColorTranslator.ToOle(PictureBox1.BackColor))
            DesenhaAtSombrBase()
            Piscando = True
            ' The first tick shows look 17.
            CorDaVezAntiga = True
            Timer5.Enabled = True
            ToolStripButton27.Text = "Stop Blinking"
        Else
            Timer5.Enabled = False
            Piscando = False
            For Count = 1 To CountAtomsMarked
                ImgDatIndex(AtomMarked(Count)) = OldIndexType(AtomMarked(Count))
            Next
            ToolStripButton27.Text = "Blink"
            DisplayStructure()
        End If
    End Sub

    Private Sub ChooseIndividualAtomsToBeMarkedBlinkingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseIndividualAtomsToBeMarkedBlinkingToolStripMenuItem.Click
        Form4.Show()
    End Sub

End Class
