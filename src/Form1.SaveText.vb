' Saves the form's current molecule to the file chosen in SaveFileDialog1 as plain-text, VB-style
' assignment lines. It writes the header scalars first, then ReDim lines sized by NAtom, then one
' block per atom, then the colours and radii for the elements. Anything that replays the file must
' follow that written order, because the indexed assignments need the arrays to be sized by the
' ReDim lines first. SaveFileDialog1.FileName must already hold a path.
Option Explicit On

Imports System

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Sub SaveStructCEI()

        Dim fso
        ' The FileSystemObject is late-bound through COM, so its members are resolved only at run
        ' time.
        fso = CreateObject("Scripting.FileSystemObject")
        Dim cei As Object
        Dim I, K As Integer

        ' Mode 2 opens the file for writing and replaces any existing content, and True creates
        ' the file if it does not exist.
        cei = fso.OpenTextFile(SaveFileDialog1.FileName, 2, True)

        cei.WriteLine("NAtom = " & NAtom)
        ' Str always writes a period as the decimal separator and puts a leading space before
        ' non-negative values, while plain & concatenation, as used for NAtom, follows the current
        ' culture.
        cei.WriteLine("MultXYZ = " & Str(MultXYZ))
        cei.WriteLine("DispAdd(1) = " & Str(DispAdd(1)))
        cei.WriteLine("DispAdd(2) = " & Str(DispAdd(2)))
        cei.WriteLine("DispAdd(3) = " & Str(DispAdd(3)))
        cei.WriteLine("AtSizMult = " & Str(AtSizMult))
        cei.WriteLine("ImgDatIndexMax = " & ImgDatIndexMax)
        cei.WriteLine("")

        ' Each array gets a ReDim line so that the indexed lines below land in arrays sized for
        ' NAtom atoms.
        cei.WriteLine("ReDim xc(NAtom)")
        cei.WriteLine("ReDim xd(NAtom)")
        cei.WriteLine("ReDim yc(NAtom)")
        cei.WriteLine("ReDim yd(NAtom)")
        cei.WriteLine("ReDim zc(NAtom)")
        cei.WriteLine("ReDim zd(NAtom)")
        cei.WriteLine("ReDim xds(NAtom)")
        cei.WriteLine("ReDim yds(NAtom)")
        cei.WriteLine("ReDim zds(NAtom)")
        cei.WriteLine("ReDim Typ1(NAtom)")
        cei.WriteLine("ReDim Typ2(NAtom)")

        cei.WriteLine("ReDim axb(NAtom)")
        cei.WriteLine("ReDim nxb(NAtom)")
        cei.WriteLine("ReDim NSubst(NAtom)")
        cei.WriteLine("ReDim QSubst(NAtom, 4)")
        cei.WriteLine("ReDim NSB(NAtom)")
        cei.WriteLine("ReDim NDB(NAtom)")
        cei.WriteLine("ReDim NTB(NAtom)")
        cei.WriteLine("ReDim NPB(NAtom)")
        cei.WriteLine("ReDim WSB(NAtom, 4)")
        cei.WriteLine("ReDim WDB(NAtom, 4)")
        cei.WriteLine("ReDim WTB(NAtom, 4)")
        cei.WriteLine("ReDim WPB(NAtom, 4)")

        cei.WriteLine("ReDim ImgDatIndex(NAtom)")
        cei.WriteLine("ReDim OldImgDatIndex(NAtom)")
        cei.WriteLine("ReDim NewImgDatIndex(NAtom)")
        cei.WriteLine("ReDim AtomBlink(NAtom)")

        cei.WriteLine("ReDim Sy(NAtom)")
        cei.WriteLine("ReDim RadOrig(NAtom)")
        cei.WriteLine("ReDim Rad(NAtom)")
        cei.WriteLine("ReDim RadHR(NAtom)")
        cei.WriteLine("ReDim Sy(NAtom)")
        cei.WriteLine("ReDim Rad(NAtom)")
        cei.WriteLine("ReDim RadOrig(NAtom)")

        For I = 1 To NAtom
            ' The saved model coordinate is recovered from the display coordinate by undoing the
            ' offset and the scale. For example, xd=250, DispAdd(1)=50 and MultXYZ=100 give
            ' xc=(250-50)/100=2.
            cei.WriteLine("xc(" & I & ") = " & Str((xd(I) - DispAdd(1)) / MultXYZ))
            cei.WriteLine("yc(" & I & ") = " & Str((yd(I) - DispAdd(2)) / MultXYZ))
            cei.WriteLine("zc(" & I & ") = " & Str((zd(I) - DispAdd(3)) / MultXYZ))

            cei.WriteLine("axb(" & I & ") = " & axb(I))
            cei.WriteLine("nxb(" & I & ") = " & nxb(I))
            cei.WriteLine("NSubst(" & I & ") = " & NSubst(I))

            cei.WriteLine("NSB(" & I & ") = " & NSB(I))
            cei.WriteLine("NDB(" & I & ") = " & NDB(I))
            cei.WriteLine("NTB(" & I & ") = " & NTB(I))

            ' Only the first NSB(I) entries are written, so a count of zero skips the loop and
            ' that atom gets no WSB lines.
            For K = 1 To NSB(I)
                cei.WriteLine("WSB(" & I & ", " & K & ") = " & WSB(I, K))
            Next K

            For K = 1 To NDB(I)
                cei.WriteLine("WDB(" & I & ", " & K & ") = " & WDB(I, K))
            Next K

            For K = 1 To NTB(I)
                cei.WriteLine("WTB(" & I & ", " & K & ") = " & WTB(I, K))
            Next K

            cei.WriteLine("ImgDatIndex(" & I & ") = " & ImgDatIndex(I))
            cei.WriteLine("OldImgDatIndex(" & I & ") = " & OldImgDatIndex(I))
            cei.WriteLine("NewImgDatIndex(" & I & ") = " & NewImgDatIndex(I))
            cei.WriteLine("AtomBlink(" & I & ") = " & AtomBlink(I))
            ' Chr(34) wraps the symbol in double quotes, so it is written as a string literal.
            cei.WriteLine("Sy(" & I & ") = " & Chr(34) & Sy(I) & Chr(34))
            cei.WriteLine("RadOrig(" & I & ") = " & Str(RadOrig(I)))
            cei.WriteLine("Rad(" & I & ") = " & Str(Rad(I)))
            ' A blank line separates the block for each atom from the next one.
            cei.WriteLine()
        Next I

        ' This always writes 20 ColNE/RadNE pairs, whatever the value of NAtom.
        For I = 1 To 20
            cei.WriteLine("ColNE(" & I & ") = " & ColNE(I))
            cei.WriteLine("RadNE(" & I & ") = " & Str(RadNE(I)))
        Next I
        cei.WriteLine("ColCarbon = " & ColCarbon)
        cei.WriteLine("RadCarbon = " & RadCarbon)
        cei.WriteLine("ColHydrogen = " & ColHydrogen)
        cei.WriteLine("RadHydrogen = " & RadHydrogen)
        cei.WriteLine("ColOxygen = " & ColOxygen)
        cei.WriteLine("RadOxygen = " & RadOxygen)
        cei.WriteLine("ColElecPair = " & ColElecPair)
        cei.WriteLine("RadElecPair = " & RadElecPair)
        cei.WriteLine("ColNitrogen = " & ColNitrogen)
        cei.WriteLine("RadNitrogen = " & RadNitrogen)
        cei.WriteLine("ColSulfur = " & ColSulfur)
        cei.WriteLine("RadSulfur = " & RadSulfur)
        cei.WriteLine("ColFluorine = " & ColFluorine)
        cei.WriteLine("RadFluorine = " & RadFluorine)
        cei.WriteLine("ColChlorine = " & ColChlorine)
        cei.WriteLine("RadChlorine = " & RadChlorine)
        cei.WriteLine("ColBromine = " & ColBromine)
        cei.WriteLine("RadBromine = " & RadBromine)
        cei.WriteLine("ColIodine = " & ColIodine)
        cei.WriteLine("RadIodine = " & RadIodine)
        cei.WriteLine("ColPhosphorus = " & ColPhosphorus)
        cei.WriteLine("RadPhosphorus = " & RadPhosphorus)
        cei.WriteLine("ColCopper = " & ColCopper)
        cei.WriteLine("RadCopper = " & RadCopper)
        cei.WriteLine("ColOther = " & ColOther)
        cei.WriteLine("RadOther = " & RadOther)

        ' NAtomBlink is written after the per-atom AtomBlink values, as the last value in the
        ' file.
        cei.WriteLine("NAtomBlink = " & NAtomBlink)
        ' Close flushes the buffered text and releases the file, so other code can open it
        ' afterwards.
        cei.Close()
    End Sub
End Class
