' Exports the molecule picture and the structure, and serves the toolbar and menu controls for
' bond width, shading, atom size, multiple-bond spacing and label mode. High-resolution export
' scales the shared per-atom arrays xd, yd, zd and Rad, together with AtSizMult and LWidth, by
' 1772 over the PictureBox1 width. It then redraws through DesenhaAtSombrBase and DisplayStructure
' with CopiandoHR set, and restores the scaled values from the xds, yds, zds, RadHR and LWidthtemp
' copies. The size handlers change one shared setting, recompute what depends on it, and call
' DisplayStructure last so the picture shows the new value. The structure writer emits a fixed
' sequence of values that must be read back in the same order.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub CopyPictureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyPictureToolStripMenuItem.Click
        ' With Rando on, ToolStripButton10_Click runs once before copying; unlike the structure
        ' save below, it is not called again afterwards.
        If Rando = True Then ToolStripButton10_Click(sender, e)

        Clipboard.Clear()
        Clipboard.SetImage(MainBitmap)

    End Sub

    ''' <summary>
    ''' Copies a 1772-pixel-square rendering to the clipboard. Everything scaled in the first half
    ''' must be restored before returning, or the on-screen picture keeps the enlarged coordinates
    ''' and sizes; the second half undoes the first.
    ''' </summary>
    Private Sub CopyHighResolution300DpiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyHighResolution300DpiToolStripMenuItem.Click
        Dim I As Short
        Dim SizeMult As Single
        Dim CopMult As Single

        If CpyHRBitmap IsNot Nothing Then CpyHRBitmap.Dispose()
        CpyHRBitmap = New Bitmap(1772, 1772)

        Me.Cursor = Cursors.WaitCursor

        ' Scale factor from screen to export size: a 443-pixel-wide PictureBox1 gives 1772 / 443 =
        ' 4, so an atom at xd 100 moves to 400 and a radius of 12 becomes 48.
        CopMult = 1772 / PictureBox1.Width

        ' Each display value is saved to its shadow array before being overwritten, and the
        ' restore loop below depends on these copies. With NAtom zero, both loops are skipped.
        For I = 1 To NAtom
            xds(I) = xd(I)
            xd(I) = xds(I) * CopMult

            yds(I) = yd(I)
            yd(I) = yds(I) * CopMult

            zds(I) = zd(I)
            zd(I) = zds(I) * CopMult

            RadHR(I) = Rad(I)
            ' CInt rounds the scaled radius, but RadHR keeps the exact original, so the restore
            ' brings back the same value.
            Rad(I) = CInt(RadHR(I) * CopMult)

        Next I

        ' AtSizMult is scaled only for the DesenhaAtSombrBase call and put back right after it,
        ' before DisplayStructure runs, whereas LWidth stays scaled through the drawing.
        SizeMult = AtSizMult
        AtSizMult = AtSizMult * CopMult

        LWidthtemp = LWidth
        ' CShort rounds the result: a width of 10 with factor 4 gives 40.
        LWidth = CShort(LWidth * CopMult)

        DesenhaAtSombrBase()
        AtSizMult = SizeMult

        ' CopiandoHR is True only from here until the restore, around the DisplayStructure call
        ' that produces the copy.
        CopiandoHR = True
        DisplayStructure()
        Clipboard.Clear()
        Clipboard.SetImage(CpyHRBitmap)
        ' The width is restored and DesenhaAtSombrBase rerun at the original scale before the
        ' coordinates are put back.
        LWidth = LWidthtemp
        DesenhaAtSombrBase()

        For I = 1 To NAtom
            xd(I) = xds(I)
            yd(I) = yds(I)
            zd(I) = zds(I)
            Rad(I) = RadHR(I)
        Next I
        CopiandoHR = False

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs the same scaling, drawing and restoring sequence as the clipboard copy, but leaves the
    ''' result in CpyHRBitmap for the save handler instead of copying it. A change to one of these
    ''' two methods usually needs the same change in the other.
    ''' </summary>
    Sub GerarBitmapAltaRes()
        Dim I As Short
        Dim SizeMult As Single
        Dim CopMult As Single

        ' The previous high-resolution bitmap's resources are released before a new one replaces
        ' it.
        If CpyHRBitmap IsNot Nothing Then CpyHRBitmap.Dispose()
        CpyHRBitmap = New Bitmap(1772, 1772)

        Me.Cursor = Cursors.WaitCursor

        CopMult = 1772 / PictureBox1.Width

        For I = 1 To NAtom
            xds(I) = xd(I)
            xd(I) = xds(I) * CopMult

            yds(I) = yd(I)
            yd(I) = yds(I) * CopMult

            zds(I) = zd(I)
            zd(I) = zds(I) * CopMult

            RadHR(I) = Rad(I)
            Rad(I) = CInt(RadHR(I) * CopMult)

        Next I

        SizeMult = AtSizMult
        AtSizMult = AtSizMult * CopMult

        LWidthtemp = LWidth
        LWidth = CShort(LWidth * CopMult)

        DesenhaAtSombrBase()
        AtSizMult = SizeMult

        CopiandoHR = True
        DisplayStructure()
        LWidth = LWidthtemp
        DesenhaAtSombrBase()

        For I = 1 To NAtom
            xd(I) = xds(I)
            yd(I) = yds(I)
            zd(I) = zds(I)
            Rad(I) = RadHR(I)
        Next I
        CopiandoHR = False

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the screen-size MainBitmap in the format picked in the dialog.
    ''' </summary>
    Private Sub SavePictureAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SavePictureAsToolStripMenuItem.Click
        Dim filename As String
        Dim myStream As FileStream

        SaveFileDialog1.Filter = "Bitmap files (*.bmp)|*.bmp|JPEG files (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File Format (TIFF, *.tif)|*.tif|All files (*.*)|*.*"
        SaveFileDialog1.Title = "Save a High Resolution Image File"
        ' FileName is cleared before showing the dialog, so a cancelled dialog leaves it empty and
        ' the test below skips the save.
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.ShowDialog()

        If SaveFileDialog1.FileName <> "" Then
            SaveFileDialog1.AddExtension = True

            filename = SaveFileDialog1.FileName

            ' The stream comes from the dialog, which opens the chosen file for writing; it is
            ' closed once the picture is written.
            myStream = CType(SaveFileDialog1.OpenFile(), FileStream)

            ' The image format follows the filter chosen in the dialog, not the extension typed;
            ' only under All files does the extension give it.
            Select Case SaveFileDialog1.FilterIndex
                Case 1
                    MainBitmap.Save(myStream, System.Drawing.Imaging.ImageFormat.Bmp)
                Case 2
                    MainBitmap.Save(myStream, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case 3
                    MainBitmap.Save(myStream, System.Drawing.Imaging.ImageFormat.Png)
                Case 4
                    MainBitmap.Save(myStream, System.Drawing.Imaging.ImageFormat.Tiff)
                Case Else
                    MainBitmap.Save(myStream, FormatoDaExtensao(filename))
            End Select

            myStream.Close()
        End If

    End Sub

    ''' <summary>
    ''' The picture format that a file name's extension names, for the All files filter of the picture
    ''' dialogs; bitmap, the first filter's format, for any other extension.
    ''' </summary>
    Private Function FormatoDaExtensao(ByVal filename As String) As System.Drawing.Imaging.ImageFormat
        ' LCase makes the match case-insensitive: 'Mol.JPEG' yields '.jpeg' and so JPEG. A name
        ' without an extension matches no case and falls through to bitmap.
        Select Case LCase(Path.GetExtension(filename))
            Case ".jpg", ".jpeg"
                Return System.Drawing.Imaging.ImageFormat.Jpeg
            Case ".png"
                Return System.Drawing.Imaging.ImageFormat.Png
            Case ".tif", ".tiff"
                Return System.Drawing.Imaging.ImageFormat.Tiff
        End Select
        Return System.Drawing.Imaging.ImageFormat.Bmp
    End Function

    ''' <summary>
    ''' End terminates the program immediately.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Dim R As Boolean

        ' R keeps the state of Rando during the save. ToolStripButton10_Click stops it before the
        ' dialog and is called again afterwards when Rando was on, whether a file name was chosen
        ' or the dialog cancelled.
        R = Rando
        If Rando = True Then ToolStripButton10_Click(sender, e)

        SaveFileDialog1.Filter = "Text files (*.txt)|*.txt|Files from this program (*.dmx)|*.dmx|All files (*.*)|*.*" 'Set the filter
        SaveFileDialog1.FilterIndex = 2 'Set the initial filter to *.dmx
        SaveFileDialog1.FileName = "" 'Initialize FileName
        SaveFileDialog1.ShowDialog() 'Display the Save Dialog
        If Not SaveFileDialog1.FileName = "" Then 'Proceed if the ok button is clicked.
            ' Remembering the folder makes the next save dialog open where this file went.
            SaveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
            ' SaveCurrentStructW reads its target path from SaveFileDialog1.FileName, so it must
            ' run after the dialog has set it.
            SaveCurrentStructW()
        End If
        If R = True Then ToolStripButton10_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Writes the structure with the VB file-number functions on file 1, one value per line;
    ''' WriteLine quotes strings and writes a blank line when given no value. Any reader must take
    ''' the values in exactly this order: seven header values and a blank line, one block per atom,
    ''' twenty ColNE/RadNE pairs, thirteen named colour/radius pairs, then NAtomBlink.
    ''' </summary>
    Sub SaveCurrentStructW()

        Dim I As Integer
        Dim J As Integer

        ' File number 1 is fixed, so FileOpen fails if that number is already open.
        FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)

        WriteLine(1, NAtom)
        WriteLine(1, MultXYZ)
        WriteLine(1, DispAdd(1))
        WriteLine(1, DispAdd(2))
        WriteLine(1, DispAdd(3))
        WriteLine(1, AtSizMult)
        WriteLine(1, ImgDatIndexMax)
        WriteLine(1)

        For I = 1 To NAtom
            ' Coordinates are stored in model units by undoing the display transform: with
            ' DispAdd(1) at 50 and MultXYZ at 20, an xd of 250 is written as (250 - 50) / 20 = 10.
            WriteLine(1, (xd(I) - DispAdd(1)) / MultXYZ)
            WriteLine(1, (yd(I) - DispAdd(2)) / MultXYZ)
            WriteLine(1, (zd(I) - DispAdd(3)) / MultXYZ)
            WriteLine(1, axb(I))
            WriteLine(1, nxb(I))
            WriteLine(1, NSubst(I))
            WriteLine(1, NSB(I))
            WriteLine(1, NDB(I))
            WriteLine(1, NTB(I))

            ' Each bond list follows its count, NSB, NDB or NTB, so a reader knows how many
            ' entries come next; a count of zero writes none.
            For J = 1 To NSB(I)
                WriteLine(1, WSB(I, J))
            Next J

            For J = 1 To NDB(I)
                WriteLine(1, WDB(I, J))
            Next J

            For J = 1 To NTB(I)
                WriteLine(1, WTB(I, J))
            Next J

            WriteLine(1, ImgDatIndex(I))
            WriteLine(1, OldImgDatIndex(I))
            WriteLine(1, NewImgDatIndex(I))
            WriteLine(1, AtomBlink(I))
            WriteLine(1, Sy(I))
            WriteLine(1, RadOrig(I))
            ' Both the original radius and the current scaled radius are stored.
            WriteLine(1, Rad(I))
            WriteLine(1)

        Next I

        ' Twenty ColNE/RadNE pairs are always written, independent of NAtom.
        For I = 1 To 20
            WriteLine(1, ColNE(I))
            WriteLine(1, RadNE(I))
        Next I

        WriteLine(1, ColCarbon)
        WriteLine(1, RadCarbon)

        WriteLine(1, ColHydrogen)
        WriteLine(1, RadHydrogen)

        WriteLine(1, ColOxygen)
        WriteLine(1, RadOxygen)

        WriteLine(1, ColElecPair)
        WriteLine(1, RadElecPair)

        WriteLine(1, ColNitrogen)
        WriteLine(1, RadNitrogen)

        WriteLine(1, ColSulfur)
        WriteLine(1, RadSulfur)

        WriteLine(1, ColFluorine)
        WriteLine(1, RadFluorine)

        WriteLine(1, ColChlorine)
        WriteLine(1, RadChlorine)

        WriteLine(1, ColBromine)
        WriteLine(1, RadBromine)

        WriteLine(1, ColIodine)
        WriteLine(1, RadIodine)

        WriteLine(1, ColPhosphorus)
        WriteLine(1, RadPhosphorus)

        WriteLine(1, ColCopper)
        WriteLine(1, RadCopper)

        WriteLine(1, ColOther)
        WriteLine(1, RadOther)

        WriteLine(1, NAtomBlink)

        FileClose(1)

    End Sub

    ''' <summary>
    ''' The high-resolution picture is rendered before the dialog opens, so it is built even when
    ''' the user cancels.
    ''' </summary>
    Private Sub SaveHighResolutionPictureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveHighResolutionPictureToolStripMenuItem.Click

        GerarBitmapAltaRes()

        SaveFileDialog1.Filter = "Bitmap files (*.bmp)|*.bmp|JPEG files (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File Format (TIFF, *.tif)|*.tif|All files (*.*)|*.*"
        SaveFileDialog1.Title = "Save a High Resolution Image File"
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.ShowDialog()

        If SaveFileDialog1.FileName <> "" Then
            SaveFileDialog1.AddExtension = True

            Dim myStream As FileStream

            Dim filename As String

            filename = SaveFileDialog1.FileName

            myStream = CType(SaveFileDialog1.OpenFile(), FileStream)

            ' Uses the same filter-index mapping as SavePictureAsToolStripMenuItem_Click, applied
            ' to CpyHRBitmap.
            Select Case SaveFileDialog1.FilterIndex
                Case 1
                    CpyHRBitmap.Save(myStream, System.Drawing.Imaging.ImageFormat.Bmp)
                Case 2
                    CpyHRBitmap.Save(myStream, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case 3
                    CpyHRBitmap.Save(myStream, System.Drawing.Imaging.ImageFormat.Png)
                Case 4
                    CpyHRBitmap.Save(myStream, System.Drawing.Imaging.ImageFormat.Tiff)
                Case Else
                    CpyHRBitmap.Save(myStream, FormatoDaExtensao(filename))
            End Select

            myStream.Close()

        End If
    End Sub

    Private Sub CopyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripButton.Click
        CopyPictureToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Unlike the other width handlers, this one leaves ToolStripLabel1 unchanged.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'ToolStripMenuItem2 = Increase Linewidth
        LWidth = CShort(LWidth * 1.2)
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Each step multiplies by 1.2 and CShort rounds: 10 becomes 12, then 14.4 rounds to 14. There
    ''' is no upper limit here.
    ''' </summary>
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        'Increase linewidth
        LWidth = CShort(LWidth * 1.2)
        ToolStripLabel1.Text = "Bond Width: " & LWidth
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Divides by 1.2 with a floor of 3. From 4, the result 3.33 rounds to 3 and is kept; from 3,
    ''' the result 2.5 rounds to the even 2, so the old 3 is restored.
    ''' </summary>
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        'Decrease LineWidth
        Dim LW As Short
        LW = LWidth
        LWidth = CShort(LWidth / 1.2)
        If LWidth < 3 Then LWidth = LW
        ToolStripLabel1.Text = "Bond Width: " & LWidth
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Menu counterpart of ToolStripButton12_Click, with the same rounding.
    ''' </summary>
    Private Sub IncreaseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseToolStripMenuItem1.Click
        'Increase linewidth
        LWidth = CShort(LWidth * 1.2)
        ToolStripLabel1.Text = "Bond Width: " & LWidth
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Menu counterpart of ToolStripButton13_Click, with the same floor of 3.
    ''' </summary>
    Private Sub DecreaseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecreaseToolStripMenuItem1.Click
        'Decrease LineWidth
        Dim LW As Short
        LW = LWidth
        LWidth = CShort(LWidth / 1.2)
        If LWidth < 3 Then LWidth = LW
        ToolStripLabel1.Text = "Bond Width: " & LWidth
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    Private Sub DefaultValue10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultValue10ToolStripMenuItem.Click
        'Default Value
        LWidth = 10
        ToolStripLabel1.Text = "Bond Width: " & LWidth
        DesenhaAtSombrBase()
        DisplayStructure()
    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Only Enter applies the value. Val reads the leading number, so '12px' gives 12, and text
    ''' with no number gives 0, which the range test rejects.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            ' The accepted range is above 2 and below 60.
            If Val(ToolStripTextBox1.Text) > 2 And Val(ToolStripTextBox1.Text) < 60 Then

                LWidth = CShort(Val(ToolStripTextBox1.Text))
                ToolStripLabel1.Text = "Bond Width: " & LWidth

                DesenhaAtSombrBase()
                DisplayStructure()
            End If
        End If
    End Sub

    Private Sub ToolStripLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' This handler fires on each keystroke, so typing 45 first applies 4 and then 45, while typing
    ''' 100 applies 10, ignores 100 and leaves 10.
    ''' </summary>
    Private Sub ToolStripTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.TextChanged
        If Val(ToolStripTextBox1.Text) > 2 And Val(ToolStripTextBox1.Text) < 60 Then
            LWidth = CShort(Val(ToolStripTextBox1.Text))
            ToolStripLabel1.Text = "Bond Width: " & LWidth
            DesenhaAtSombrBase()
            DisplayStructure()
        End If
    End Sub

    ''' <summary>
    ''' Selects shaded drawing with ShadowDiv 1.5 and ShadowMult 1.1; of the three shading menu
    ''' items, only ToolStripMenuItem7 is highlighted.
    ''' </summary>
    Private Sub ToolStripButton20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton20.Click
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
    ''' Selects shaded drawing with ShadowDiv 3 and ShadowMult 1, highlighting only
    ''' ToolStripMenuItem6.
    ''' </summary>
    Private Sub ToolStripButton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton21.Click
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
    ''' Solid colouring calls FazerCoresSolidas in place of DesenhaAtSombrBase and leaves ShadowDiv
    ''' and ShadowMult as they were.
    ''' </summary>
    Private Sub ToolStripButton22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton22.Click
        Sombrear = False
        SolidColor = True
        SolidColorToolStripMenuItem.BackColor = Color.Aquamarine
        ToolStripMenuItem7.BackColor = Color.Transparent
        ToolStripMenuItem6.BackColor = Color.Transparent
        FazerCoresSolidas()
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Each step multiplies AtSizMult by 1.08, with no upper limit. ToolStripLabel2 shows it as a
    ''' truncated percentage, so 0.13 becomes 0.1404 and shows 14.
    ''' </summary>
    Private Sub IncreaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim I As Integer

        AtSizMult = AtSizMult * 1.08
        ToolStripLabel2.Text = Int(AtSizMult * 100)
        DesenhaAtSombrBase()

        ' Radii are recomputed from RadOrig rather than from the current Rad, so repeated steps do
        ' not pile up rounding: a RadOrig of 100 at 0.1404 gives 14.
        For I = 1 To NAtom
            Rad(I) = CInt(RadOrig(I) * AtSizMult)
        Next I
        DisplayStructure()

    End Sub

    Private Sub ToolStripButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton18.Click
        'Increase Atom Size
        IncreaseToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub DecreaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim I As Integer

        ' A step that would go below 0.05 is refused and nothing is redrawn: from 0.053, the
        ' quotient 0.049 fails the test.
        If AtSizMult / 1.08 >= 0.05 Then
            AtSizMult = AtSizMult / 1.08
        Else

            Exit Sub
        End If

        ToolStripLabel2.Text = Int(AtSizMult * 100)
        DesenhaAtSombrBase()

        For I = 1 To NAtom
            Rad(I) = CInt(RadOrig(I) * AtSizMult)
        Next I

        DisplayStructure()

    End Sub

    Private Sub ToolStripButton19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton19.Click
        DecreaseToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub IncreaseAtomSizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseAtomSizeToolStripMenuItem.Click
        IncreaseToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub DecreaseAtomSizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecreaseAtomSizeToolStripMenuItem.Click
        DecreaseToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Restores AtSizMultDefault and recomputes every radius from RadOrig, as the step handlers do.
    ''' </summary>
    Private Sub DefaultValue13ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultValue13ToolStripMenuItem.Click
        Dim I As Integer
        AtSizMult = AtSizMultDefault

        ToolStripLabel2.Text = Int(AtSizMult * 100)
        DesenhaAtSombrBase()

        For I = 1 To NAtom
            Rad(I) = CInt(RadOrig(I) * AtSizMult)
        Next I
        DisplayStructure()

    End Sub

    Private Sub ToolStripTextBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripTextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub

    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged
        Dim I As Integer

        ' Accepts 5 to 70 inclusive as a percentage, so 20 gives an AtSizMult of 0.2. Because this
        ' is a TextChanged handler, intermediate keystrokes within the range are applied too.
        If Val(ToolStripTextBox2.Text) >= 5 And Val(ToolStripTextBox2.Text) <= 70 Then

            AtSizMult = Val(ToolStripTextBox2.Text) / 100

            ToolStripLabel2.Text = Int(AtSizMult * 100)
            DesenhaAtSombrBase()

            For I = 1 To NAtom
                Rad(I) = CInt(RadOrig(I) * AtSizMult)
            Next I
            DisplayStructure()
        End If

    End Sub

    ''' <summary>
    ''' Resets the double-bond spacing; unlike the step buttons, no DisplayStructure call follows.
    ''' </summary>
    Private Sub ToolStripButton23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton23.Click
        DistSepDupla = DistSepDuplaDefault
    End Sub

    ''' <summary>
    ''' Resets the triple-bond spacing without a following DisplayStructure call.
    ''' </summary>
    Private Sub ToolStripButton24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton24.Click
        DistSepTripla = DistSepTriplaDefault
    End Sub

    ''' <summary>
    ''' CInt rounds the quotient: 12 gives 10, but 2 gives 1.67, which rounds back to 2, so repeated
    ''' decreases from larger values stop at 2.
    ''' </summary>
    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        'Decrease Double bond distance
        DistSepDupla = CInt(DistSepDupla / 1.2)
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Taking the maximum with DistSepDupla + 1 makes every step grow the spacing: at 2, CInt(2.4)
    ''' is 2, so the result is 3; at 10, the result is 12.
    ''' </summary>
    Private Sub ToolStripButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton15.Click
        'Increase Double bond distance
        DistSepDupla = Math.Max(DistSepDupla + 1, CInt(DistSepDupla * 1.2))
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Uses the same rounding as the double-bond decrease, so repeated steps from larger values
    ''' also stop at 2.
    ''' </summary>
    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton16.Click
        'Decrease  triple bond distance
        DistSepTripla = CInt(DistSepTripla / 1.2)
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Uses the same guaranteed growth of at least one unit as the double-bond increase.
    ''' </summary>
    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click
        'Increase Triple bond distance
        DistSepTripla = Math.Max(DistSepTripla + 1, CInt(DistSepTripla * 1.2))
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Shows numbers on bonds with ShowAt off; of the four display-mode menu items, only this one
    ''' is left checked.
    ''' </summary>
    Private Sub NumbersAndBondsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumbersAndBondsToolStripMenuItem.Click
        ShowAt = False
        LigNumb = True
        LigSymb = False

        NumbersAndBondsToolStripMenuItem.Checked = True
        ShowAtomsToolStripMenuItem.Checked = False
        SymbolsAndBondsToolStripMenuItem1.Checked = False
        BondsOnlyToolStripMenuItem.Checked = False
        DisplayStructure()
    End Sub

    ''' <summary>
    ''' Mirrors the handler above, setting LigSymb instead of LigNumb and checking only this item.
    ''' </summary>
    Private Sub SymbolsAndBondsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SymbolsAndBondsToolStripMenuItem1.Click
        ShowAt = False
        LigNumb = False
        LigSymb = True

        NumbersAndBondsToolStripMenuItem.Checked = False
        ShowAtomsToolStripMenuItem.Checked = False
        SymbolsAndBondsToolStripMenuItem1.Checked = True
        BondsOnlyToolStripMenuItem.Checked = False
        DisplayStructure()

    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
