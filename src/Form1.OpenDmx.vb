' Loads a saved molecule description from the file picked in OpenFileDialog1 into the form's
' shared arrays and scalars, in two variants. OpenMydmx reads one value per line, passing each
' line through SoPonto and converting it with Val. OpenMydmx2 reads delimited fields with Input,
' and also restores OldImgDatIndex, NewImgDatIndex, AtomBlink and NAtomBlink. Both follow the same
' order: a seven-value header, one skipped line, per-atom arrays resized to NAtom, one record per
' atom ending in a discarded line, twenty ColNE/RadNE pairs, then a colour and radius for each
' element. Reads are purely positional, so one extra or missing value shifts every later field.
Imports System
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loader with one value per line. Val takes the leading number of each line and gives 0 when
    ''' there is none, so a malformed line becomes zero instead of raising an error. Val always uses
    ''' a period as the decimal separator.
    ''' </summary>
    Public Sub OpenMydmx()
        Dim i As Integer, j As Integer
        Dim Word1 As String

        ' File number 1 is fixed, so this must not run while number 1 is still open elsewhere.
        FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)               ' Open the file chosen in OpenFileDialog1.

        ' The caption shows the application title with only the file name, not its folder.
        Me.Text = My.Application.Info.Title & " - [" &
        OpenFileDialog1.SafeFileName & "]"

        ' The header order is: atom count, MultXYZ, the three DispAdd components, AtSizMult, then
        ' ImgDatIndexMax.
        Word1 = SoPonto(LineInput(1))
        NAtom = Val(Word1)
        ' Datei-Lese-Routine ....
        Word1 = SoPonto(LineInput(1))
        MultXYZ = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        DispAdd(1) = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        DispAdd(2) = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        DispAdd(3) = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        AtSizMult = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ImgDatIndexMax = Val(Word1)


        ' This line is read only to move past it before the atom records.
        Word1 = SoPonto(LineInput(1))

        ' ReDim without Preserve discards earlier contents, so arrays not filled below, such as
        ' xd, xds, Typ1, QSubst or NPB, restart at default values. Bounds run from 0 to NAtom,
        ' while the loops use 1 to NAtom. A second dimension of 4 allows at most four partners per
        ' bond kind, and a larger count in the file raises an index error.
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
        ReDim ImgDatIndex(NAtom)
        ReDim OldImgDatIndex(NAtom)
        ReDim NewImgDatIndex(NAtom)
        ReDim AtomBlink(NAtom)
        ReDim Sy(NAtom)
        ReDim RadOrig(NAtom)
        ReDim Rad(NAtom)
        ReDim RadHR(NAtom)
        ReDim Sy(NAtom)
        ReDim Rad(NAtom)
        ReDim RadOrig(NAtom)

        ' Each record has a variable length: nine values, then NSB, NDB and NTB partner entries,
        ' then four more values and a separator line. For example, NSB=2, NDB=1 and NTB=0 give
        ' 9+3+4+1 = 17 lines. A zero count skips its loop, and NAtom of 0 skips all records.
        For i = 1 To NAtom
            Word1 = SoPonto(LineInput(1))
            xc(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            yc(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            zc(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            axb(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            nxb(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            NSubst(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            NSB(i) = Val(Word1)             ' # of single bonds
            Word1 = SoPonto(LineInput(1))
            NDB(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            NTB(i) = Val(Word1)
            For j = 1 To NSB(i)
                Word1 = SoPonto(LineInput(1))
                WSB(i, j) = Val(Word1)
            Next j
            For j = 1 To NDB(i)
                Word1 = SoPonto(LineInput(1))
                WDB(i, j) = Val(Word1)
            Next j
            For j = 1 To NTB(i)
                Word1 = SoPonto(LineInput(1))
                WTB(i, j) = Val(Word1)
            Next j
            Word1 = SoPonto(LineInput(1))
            ImgDatIndex(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            ' The symbol is kept as text, so there is no Val conversion.
            Sy(i) = Word1
            Word1 = SoPonto(LineInput(1))
            RadOrig(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            Rad(i) = Val(Word1)

            ' The separator line after each record is discarded without SoPonto.
            Word1 = LineInput(1)
        Next i
        ' Exactly twenty colour/radius pairs follow, whatever the value of NAtom.
        For i = 1 To 20
            Word1 = SoPonto(LineInput(1))
            ColNE(i) = Val(Word1)
            Word1 = SoPonto(LineInput(1))
            RadNE(i) = Val(Word1)
        Next i
        ' A colour then a radius follow for each element, ending with the catch-all
        ' ColOther/RadOther.
        Word1 = SoPonto(LineInput(1))
        ColCarbon = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadCarbon = Val(Word1)

        Word1 = SoPonto(LineInput(1))
        ColHydrogen = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadHydrogen = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColOxygen = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadOxygen = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColElecPair = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadElecPair = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColNitrogen = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadNitrogen = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColSulfur = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadSulfur = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColFluorine = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadFluorine = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColChlorine = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadChlorine = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColBromine = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadBromine = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColIodine = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadIodine = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColPhosphorus = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadPhosphorus = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColCopper = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadCopper = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        ColOther = Val(Word1)
        Word1 = SoPonto(LineInput(1))
        RadOther = Val(Word1)

        ' Closing releases file number 1 for the next load.
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Field-based loader for the fuller format. Input converts each delimited field to the type of
    ''' its target variable, so no SoPonto or Val step is used.
    ''' </summary>
    Public Sub OpenMydmx2()
        Dim i As Integer, j As Integer
        Dim Word1 As String

        FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)               ' Open the file chosen in OpenFileDialog1.

        Me.Text = My.Application.Info.Title & " - [" &
        OpenFileDialog1.SafeFileName & "]"

        Input(1, NAtom)
        Input(1, MultXYZ)
        Input(1, DispAdd(1))
        Input(1, DispAdd(2))
        Input(1, DispAdd(3))
        Input(1, AtSizMult)
        Input(1, ImgDatIndexMax)


        ' Consumes one more line before the atom records, matching the skipped line in OpenMydmx.
        Word1 = LineInput(1)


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
        ReDim ImgDatIndex(NAtom)
        ReDim OldImgDatIndex(NAtom)
        ReDim NewImgDatIndex(NAtom)
        ReDim AtomBlink(NAtom)
        ReDim Sy(NAtom)
        ReDim RadOrig(NAtom)
        ReDim Rad(NAtom)
        ReDim RadHR(NAtom)
        ReDim Sy(NAtom)
        ReDim Rad(NAtom)
        ReDim RadOrig(NAtom)

        For i = 1 To NAtom
            Input(1, xc(i))
            Input(1, yc(i))
            Input(1, zc(i))
            Input(1, axb(i))
            Input(1, nxb(i))
            Input(1, NSubst(i))
            Input(1, NSB(i))             ' # of single bonds
            Input(1, NDB(i))
            Input(1, NTB(i))
            For j = 1 To NSB(i)
                Input(1, WSB(i, j))
            Next j
            For j = 1 To NDB(i)
                Input(1, WDB(i, j))
            Next j
            For j = 1 To NTB(i)
                Input(1, WTB(i, j))
            Next j
            ' Unlike OpenMydmx, each record also carries the old and new image indices and the
            ' blink state, so seven values follow the bond partners before the separator line.
            Input(1, ImgDatIndex(i))
            Input(1, OldImgDatIndex(i))
            Input(1, NewImgDatIndex(i))
            Input(1, AtomBlink(i))
            Input(1, Sy(i))
            Input(1, RadOrig(i))
            Input(1, Rad(i))

            Word1 = LineInput(1)
        Next i
        For i = 1 To 20
            Input(1, ColNE(i))
            Input(1, RadNE(i))
        Next i
        Input(1, ColCarbon)
        Input(1, RadCarbon)

        Input(1, ColHydrogen)
        Input(1, RadHydrogen)
        Input(1, ColOxygen)
        Input(1, RadOxygen)
        Input(1, ColElecPair)
        Input(1, RadElecPair)
        Input(1, ColNitrogen)
        Input(1, RadNitrogen)
        Input(1, ColSulfur)
        Input(1, RadSulfur)
        Input(1, ColFluorine)
        Input(1, RadFluorine)
        Input(1, ColChlorine)
        Input(1, RadChlorine)
        Input(1, ColBromine)
        Input(1, RadBromine)
        Input(1, ColIodine)
        Input(1, RadIodine)
        Input(1, ColPhosphorus)
        Input(1, RadPhosphorus)
        Input(1, ColCopper)
        Input(1, RadCopper)
        Input(1, ColOther)
        Input(1, RadOther)
        'True Blink Sy
        Input(1, NAtomBlink)

        FileClose(1)

    End Sub

End Class
