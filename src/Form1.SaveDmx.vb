Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the current structure as a fixed sequence of values with no field names, so a reader
    ''' must take them back in exactly this order. The order is a header, then one record per atom,
    ''' then the colour and radius settings. Each record has fixed fields plus bond lists whose
    ''' lengths are written before them.
    ''' </summary>
    Public Sub SaveStruct()
        'save a structure, that can be read by this program
        Dim i, j As Integer
        ' OpenMode.Output creates the file chosen in the dialog, or replaces its contents if it
        ' already exists.
        FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
        WriteLine(1, NAtom)
        WriteLine(1, MultXYZ)
        WriteLine(1, DispAdd(1))
        WriteLine(1, DispAdd(2))
        WriteLine(1, DispAdd(3))
        WriteLine(1, AtSizMult)
        WriteLine(1, ImgDatIndexMax)
        ' WriteLine with only the file number writes an empty line, separating the header from the
        ' first atom record.
        WriteLine(1)
        For i = 1 To NAtom
            WriteLine(1, xc(i))
            WriteLine(1, yc(i))
            WriteLine(1, zc(i))
            WriteLine(1, axb(i))
            WriteLine(1, nxb(i))
            WriteLine(1, NSubst(i))
            WriteLine(1, NSB(i)) 'number of single bonds
            WriteLine(1, NDB(i)) 'number of double bonds
            WriteLine(1, NTB(i)) 'number of triple bonds
            ' The three bond counts were written just above, so a reader knows how many entries
            ' follow. For example, an atom with NSB=2, NDB=1 and NTB=0 gets two WSB lines, then
            ' one WDB line, then no WTB lines. A count of zero skips its loop entirely.
            For j = 1 To NSB(i) 'only single substituents
                WriteLine(1, WSB(i, j))
            Next j
            For j = 1 To NDB(i) 'double substituents
                WriteLine(1, WDB(i, j))
            Next j
            For j = 1 To NTB(i) 'triple substituents
                WriteLine(1, WTB(i, j))
            Next j
            WriteLine(1, ImgDatIndex(i))
            WriteLine(1, OldImgDatIndex(i))
            WriteLine(1, NewImgDatIndex(i))
            WriteLine(1, AtomBlink(i))
            WriteLine(1, Sy(i))
            WriteLine(1, RadOrig(i))
            WriteLine(1, Rad(i))
            ' An empty line closes each atom record, matching the separator after the header.
            WriteLine(1)
        Next i
        ' Exactly 20 colour/radius pairs are written whatever the value of NAtom, so this block
        ' always has a fixed length.
        For i = 1 To 20
            WriteLine(1, ColNE(i))
            WriteLine(1, RadNE(i))
        Next i
        'CarbonColor begin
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
        ' NAtomBlink is the last value in the file.
        WriteLine(1, NAtomBlink)
        ' Closing releases file number 1 so it can be used again.
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Writes a labelled text dump instead of the readable format. Each value is followed by its
    ''' variable name, and some lines also carry a description of the value. It covers the header
    ''' and per-atom fields only, with no colour or radius settings.
    ''' </summary>
    Public Sub SaveStructAApagar()
        'save a structure, that can be read by this program
        Dim i, j As Integer
        FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
        ' Print writes the text exactly as given, with no quoting or separators added, so every
        ' line ends with an explicit vbCrLf.
        Print(1, NAtom & ", NAtom" & vbCrLf)
        Print(1, MultXYZ & ", MultXYZ" & vbCrLf)
        Print(1, DispAdd(1) & ", DispAdd(1)" & vbCrLf)
        Print(1, DispAdd(2) & ", DispAdd(2)" & vbCrLf)
        Print(1, DispAdd(3) & ", DispAdd(3)" & vbCrLf)
        Print(1, AtSizMult & "AtSizMult" & vbCrLf)
        Print(1, vbCrLf)
        For i = 1 To NAtom
            Print(1, xc(i) & ", xc(" & i & ")" & vbCrLf)
            Print(1, yc(i) & ", yc(" & i & ")" & vbCrLf)
            Print(1, zc(i) & ", zc(" & i & ")" & vbCrLf)
            Print(1, axb(i) & ", axb(" & i & ")" & vbCrLf)
            Print(1, nxb(i) & ", nxb(" & i & ")" & vbCrLf)
            Print(1, NSubst(i) & ", NSubst(" & i & "), número de substituintes do átomo N" & vbCrLf)
            Print(1, NSB(i) & ", NSB(" & i & "), 'number of single bonds'" & vbCrLf) 'number of single bonds
            Print(1, NDB(i) & ", NDB(" & i & "), 'number of double bonds'" & vbCrLf) 'number of double bonds
            Print(1, NTB(i) & ", NTB(" & i & "), 'number of triple bonds'" & vbCrLf) 'number of triple bonds
            For j = 1 To NSB(i) 'only single substituents
                Print(1, WSB(i, j) & ", WSB(" & i & "," & j & "), 'which substituent (through single bond)'" & vbCrLf)
            Next j
            For j = 1 To NDB(i) 'double substituents
                Print(1, WDB(i, j) & ", WDB(" & i & "," & j & "), 'which substituent (through double bond)'" & vbCrLf)
            Next j
            For j = 1 To NTB(i) 'triple substituents
                Print(1, WTB(i, j) & ", WTB(" & i & "," & j & "), 'which substituent (through triple bond)'" & vbCrLf)
            Next j
            Print(1, ImgDatIndex(i) & "ImgDatIndex(" & i & ")" & vbCrLf)
            Print(1, Sy(i))
            Print(1, RadOrig(i) & "RadOrig()" & vbCrLf)
            Print(1, Rad(i) & "Rad(" & i & ") = RadOrig(N) * AtSizMult" & vbCrLf)
            Print(1, vbCrLf)
        Next i
        FileClose(1)
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim RandoBef As Boolean
        ' The running state is saved before the toggle below changes it, so the end of the handler
        ' can restore it.
        RandoBef = Rando
        If Rando Then ToolStripButton10_Click(sender, e)
        SaveFileDialog1.Filter = "Text files (*.txt)|*.txt|Files from this program (*.dmx)|*.dmx|All files (*.*)|*.*"
        ' FilterIndex counts from 1, so 2 selects the .dmx entry of the filter string.
        SaveFileDialog1.FilterIndex = 2
        ' The name is cleared first, so an empty name after the dialog means no file was chosen.
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.ShowDialog()
        If SaveFileDialog1.FileName <> "" Then
            ' The chosen folder becomes the starting folder the next time the dialog opens.
            SaveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
            SaveStruct()
        End If
        ' ToolStripButton10_Click is called after a save or a cancelled dialog, and only if
        ' animation was running before.
        If RandoBef Then
            ' Calling the same toggle again switches back to the state it had before the save.
            ToolStripButton10_Click(sender, e)
        End If
    End Sub

End Class
