Imports System.IO
Imports Xunit
Imports WindowsApplication1

Public Class RegrasTests

    ''' <summary>Atoms A, B, C, D of one dihedral; D is (1, dy, dz).</summary>
    Private Function Diedro(ByVal dy As Single, ByVal dz As Single) As Double
        ' Arrays are 1-based and index 0 is unused. A=(0,1,0), B=(0,0,0) and C=(1,0,0), so the B–C
        ' axis is x. The angle is therefore the one between +y and (dy, dz): (0,1) gives 90,
        ' (-1,0) gives 180 and (1,0) gives 0.
        Definir("xc", New Single() {0, 0, 0, 1, 1})
        Definir("yc", New Single() {0, 1, 0, 0, dy})
        Definir("zc", New Single() {0, 0, 0, 0, dz})
        Dim DS(1, 4) As Short
        ' Row 1 of DS lists atoms 1-2-3-4, and ntda=1 makes DihAngleCalc fill only DhA(1).
        For k = 1 To 4 : DS(1, k) = k : Next
        Definir("DS", DS)
        Definir("ntda", 1S)
        Definir("DhA", New Double(1) {})
        F.DihAngleCalc()
        Return CType(Campo("DhA"), Double())(1)
    End Function

    <Fact>
    Sub DihedralAngleOfKnownGeometries()
        NaJanela(Sub()
                     Assert.Equal(90, Diedro(0, 1), 3)
                     Assert.Equal(180, Diedro(-1, 0), 3)
                     ' The zero-degree case is checked to one decimal place only, not three.
                     Assert.Equal(0, Diedro(1, 0), 1)
                     ' A, B and C in a line, where the cosine at B rounds to just below -1: the angle is still one.
                     Definir("xc", New Single() {0, -0.4409!, 1.4871!, 2.8811!, 3.2!})
                     Definir("yc", New Single() {0, 0, 0, 0, 1})
                     Definir("zc", New Single(4) {})
                     F.DihAngleCalc()
                     Assert.InRange(CType(Campo("DhA"), Double())(1), 0, 180.001)
                     Reiniciar()
                 End Sub)
    End Sub

    <Fact>
    Sub BondOrdersFollowAxbAndNxb()
        ' Acetylene: 202 on atom 1 is a triple bond to atom 2; atom 1's bond to its hydrogen stays single.
        File.WriteAllLines(Temp("acetileno.mmx"), {"Acetylene".PadRight(60) & "    4", "", "    1                        0",
                "    3    1    2    4" & New String(" "c, 60).Replace("     ", "    0"),
                "    1.0000    0.0000    0.0000    4  202   -1.0000    0.0000    0.0000    4    0",
                "    2.0000    0.0000    0.0000    5    0   -2.0000    0.0000    0.0000    5    0"})
        NaJanela(Sub()
                     F.OpenFileDialog1.FileName = Temp("acetileno.mmx")
                     F.AbrirEstrutura()
                     ' Atoms 1 and 2 each list the other as their one triple-bond partner. Atom 1
                     ' keeps a single bond to atom 3 and has no double bonds. H-C-C-H then forms
                     ' exactly one four-atom chain.
                     Assert.Equal(1, NTB(1)) : Assert.Equal(2, WTB(1, 1))
                     Assert.Equal(1, NTB(2)) : Assert.Equal(1, WTB(2, 1))
                     Assert.Equal(1, NSB(1)) : Assert.Equal(3, WSB(1, 1))
                     Assert.Equal(0, NDB(1))
                     Assert.Equal(1, CInt(Campo("ntda")))
                     ' The triple bond lies level on screen; its outer lines are drawn above and below it.
                     Dim xd = CType(Campo("xd"), Single()), yd = CType(Campo("yd"), Single())
                     ' xm is the screen x midway between the two carbons. Both offset lines must
                     ' differ from the background colour there.
                     Dim Fundo = F.PictureBox1.BackColor.ToArgb(), xm = CInt((xd(1) + xd(2)) / 2)
                     Assert.NotEqual(Fundo, MainBitmap.GetPixel(xm, CInt(yd(1)) - DistSepTripla).ToArgb())
                     Assert.NotEqual(Fundo, MainBitmap.GetPixel(xm, CInt(yd(1)) + DistSepTripla).ToArgb())
                 End Sub)
    End Sub

    <Fact>
    Sub EachChainOfFourAtomsIsListedOnce()
        NaJanela(Sub()
                     Reiniciar()
                     Dim n = CInt(Campo("ntda")), DS = CType(Campo("DS"), Short(,))
                     Assert.Equal(126, n)
                     Dim Vistos As New HashSet(Of String)
                     For i = 1 To n
                         ' HashSet.Add returns False on a repeat. The reverse check below makes
                         ' sure a chain and its reverse are never both listed.
                         Assert.True(Vistos.Add(DS(i, 1) & "-" & DS(i, 2) & "-" & DS(i, 3) & "-" & DS(i, 4)))
                         Assert.DoesNotContain(DS(i, 4) & "-" & DS(i, 3) & "-" & DS(i, 2) & "-" & DS(i, 1), Vistos)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Sub SoPontoTurnsEveryCommaIntoAPoint()
        ' Every comma becomes a point with no number parsing, so "-0,2,3" keeps both separators,
        ' and empty input stays empty.
        Assert.Equal("1.5", SoPonto("1,5"))
        Assert.Equal("-0.2.3", SoPonto("-0,2,3"))
        Assert.Equal("", SoPonto(""))
    End Sub

    <Fact>
    Sub ColoursSplitInvertAndContrast()
        Dim Cor = RGB(123, 139, 248)
        CompRGBLocal(Cor)
        Assert.Equal({123, 139, 248}, {CompR, CompG, CompB})
        ' Complement takes each channel from 255: (255,0,255) becomes (0,255,0). MaxContrast gives
        ' yellow for grey 127 and blue for grey 128, so the switch lies between those two values.
        Assert.Equal(RGB(0, 255, 0), CInt(Complement(RGB(255, 0, 255))))
        Assert.Equal(RGB(255, 255, 0), CInt(MaxContrast(RGB(127, 127, 127))))
        Assert.Equal(RGB(0, 0, 255), CInt(MaxContrast(RGB(128, 128, 128))))
    End Sub

End Class
