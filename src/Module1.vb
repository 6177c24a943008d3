' Holds the shared drawing state for rendering atoms as shaded spheres: per-element colours and
' radii, pen and colour arrays indexed by slot, and the cached sphere bitmaps. A caller first
' splits a colour into the CompR, CompG and CompB globals with CompRGBLocal. SombraAt then builds
' a sphere of that colour for a slot. It calls DrawSoftArcs to lay down a four-quadrant rim and
' record the quadrant shades in ColDark, ColDark1 and ColDark2, then paints the interior pixel by
' pixel and stores the result in BitMapinho and on the form. DesenhaSombra later stamps that
' cached bitmap onto a target image, and the remaining functions are small colour and string
' helpers.
Imports System.Drawing.Drawing2D



Module Module1
    Public PicDestino As Short

    ''' <summary>
    ''' Twenty slots, indices 0 to 19.
    ''' </summary>
    Public Pic(19) As PictureBox


    ''' <summary>
    ''' Each element has an OLE-format colour from RGB, with red in the low byte and blue in the
    ''' high byte, paired with the radius in the Rad field that follows it.
    ''' </summary>
    Public ColCarbon As Integer = RGB(0, 255, 255)
    Public RadCarbon As Short = 170


    Public ColHydrogen As Integer = RGB(255, 255, 255)
    Public RadHydrogen As Short = 100

    Public ColOxygen As Integer = RGB(255, 0, 255)
    Public RadOxygen As Short = 140


    Public ColElecPair As Integer = RGB(215, 0, 0)
    Public RadElecPair As Short = 40


    Public ColNitrogen As Integer = RGB(123, 139, 248)
    Public RadNitrogen As Short = 160

    Public ColSulfur As Integer = RGB(255, 255, 0)
    Public RadSulfur As Short = 185

    Public ColFluorine As Integer = RGB(0, 248, 167)
    Public RadFluorine As Short = 140

    Public ColChlorine As Integer = RGB(173, 255, 47)
    Public RadChlorine As Short = 180

    Public ColBromine As Integer = RGB(219, 82, 59)
    Public RadBromine As Short = 195

    Public ColIodine As Integer = RGB(218, 112, 214)
    Public RadIodine As Short = 215


    Public ColPhosphorus As Integer = RGB(255, 174, 0)
    Public RadPhosphorus As Short = 190

    Public ColCopper As Integer = RGB(255, 141, 146)
    Public RadCopper As Short = 140


    Public ColOther As Integer = RGB(210, 189, 145)
    Public RadOther As Short = 120

    ''' <summary>
    ''' Twenty-one slots, indices 0 to 20, the same range as the pen, brush and ColDark arrays
    ''' below.
    ''' </summary>
    Public ColNE(20) As Integer
    Public RadNE(20) As Short

    ''' <summary>
    ''' Parts of the current colour, written by CompRGBLocal and read by SombraAt and DrawSoftArcs,
    ''' so they must be set before a sphere is built.
    ''' </summary>
    Public CompR As Integer
    Public CompG As Integer
    Public CompB As Integer

    Public Const pi As Double = 3.14159265358979
    ''' <summary>
    ''' Untyped; SombraAt assigns a new Bitmap here on each call, and that bitmap ends up in
    ''' BitMapinho.
    ''' </summary>
    Public MyBitmap

    Public hPen(20) As Pen
    Public hPenHR(20) As Pen

    Public hPenDark(20) As Pen
    Public hPenDarkHR(20) As Pen

    ''' <summary>
    ''' DrawSoftArcs fills this at position Index + 1 with the average of the two upper quadrant
    ''' shades; ColDark2 takes the lower-right shade and ColDark1 the lower-left one.
    ''' </summary>
    Public ColDark(20) As Color


    Public hPenDark2(20) As Pen
    Public hPenDark2HR(20) As Pen
    Public ColDark2(20) As Color

    Public hPenDark1(20) As Pen
    Public hPenDark1HR(20) As Pen

    Public hPenS(20) As Pen
    Public hPenSHR(20) As Pen

    Public ColDark1(20) As Color

    Public hBrush(20) As SolidBrush

    Public AtSizMult As Single = 0.13
    Public ImgDatIndex() As Integer
    Public OldImgDatIndex() As Integer
    Public NewImgDatIndex() As Integer


    Public NAtomBlink As Integer

    Public AtomBlink() As Integer
    ''' <summary>
    ''' Cached sphere images, one per Index, written by SombraAt and drawn by DesenhaSombra.
    ''' </summary>
    Public BitMapinho() As Bitmap
    Public Rad() As Integer
    Public RadHR() As Integer
    Public Sy() As String


    Public RadOrig() As Integer

    Public MyClipBitmap As Bitmap
    Public MainBitmap As Bitmap
    Public CpyHRBitmap As Bitmap

    Public DistSepDupla As Integer
    Public Const DistSepDuplaDefault = 8

    Public DistSepTripla As Integer
    Public Const DistSepTriplaDefault = 14
    Public NAtom As Integer
    Public Const AtSizMultDefault = 0.13


    Public MudouCorH As Boolean
    Public hPenCz As Pen
    Public hPenCzHR As Pen

    Public NSB() As Short
    Public WSB(,) As Short


    Public NDB() As Short
    Public WDB(,) As Short


    Public NTB() As Short
    Public WTB(,) As Short


    Public NPB() As Short
    Public WPB(,) As Short

    Public TemDupla As Boolean
    Public TemTripla As Boolean

    Public thetazero As Double
    Public thetazerotemp As Double

    ''' <summary>
    ''' SombraAt treats zero as unset and replaces it with 3 for ShadowDiv and 1 for ShadowMult; a
    ''' larger ShadowDiv gives a gentler fall-off from the highlight.
    ''' </summary>
    Public ShadowDiv As Single
    Public ShadowMult As Single

    Public CorDaVezAntiga As Boolean

    'ThereAreAtomsMarked
    '0 = No atoms (yet)
    '1 = some atoms are currently selected
    Public NAtomMarked As Short
    Public AtomMarked() As Short
    Public CountAtomsMarked As Short
    Public OldIndexType() As Short


    Public ThereAreAtomsMarked As Boolean

    Public Declare Function SetPixel Lib "gdi32" (ByVal hdc As Long, _
    ByVal x As Long, ByVal y As Long, ByVal crColor As Long) As Long

    Public ImgDatIndexMax As Short = 13

    Public BlkColor As Integer



    Public Piscando As Boolean

    Public IndexType() As Short
    Public Abrindo As Boolean


    Public SCopy As String


    'It's only for the photoshop-like shadow
    Public Sub SombraAt(ByVal Raio As Integer, ByVal Index As Integer)
        ' Builds a sphere bitmap of side 2 * Raio for slot Index in the current CompR, CompG and
        ' CompB colour, so CompRGBLocal must run first.
        MyBitmap = New Bitmap(2 * Raio, 2 * Raio)

        Dim X2 As Integer
        Dim Y2 As Integer

        Dim X3 As Short
        Dim Y3 As Short



        Dim my_Bitmap As Bitmap

        my_Bitmap = CType(MyBitmap, Bitmap)

        BitMapinho(Index) = New Bitmap(2 * Raio, 2 * Raio)


        ' From here Raio is the drawing radius. With Raio = 20 passed in, the bitmap is 40 by 40,
        ' Raio becomes 19, the centre is (19, 19) and the loops cover 0 to 38.
        Raio -= 1
        X2 = Raio
        Y2 = Raio


        ' Highlight point up and left of centre: for Raio = 19, X3 = CShort(14.25) = 14 and Y3 =
        ' CShort(11.875) = 12.
        X3 = CShort(X2 - Raio / 4)
        Y3 = CShort(Y2 - Raio / 8 * 3)


        ' The defaults are written back to the globals, so later calls see them too.
        If ShadowDiv = 0 Then ShadowDiv = 3
        If ShadowMult = 0 Then ShadowMult = 1

        Dim DistCenterReal As Short
        Dim DistCenterBrilho As Short
        Dim MixComp As System.Drawing.Color

        Dim iY As Short
        Dim iX As Short


        Dim minY As Short
        Dim minX As Short

        Dim maxY As Short
        Dim maxX As Short



        minY = CShort(Y2 - Raio)
        maxY = CShort(Y2 + Raio)
        minX = CShort(X2 - Raio)
        maxX = CShort(X2 + Raio)

        ' The rim is drawn first. The loop below only repaints pixels whose truncated distance
        ' from the centre is below Raio, so the arc pixels on the edge survive.
        DrawSoftArcs(Raio, Index, MyBitmap, ShadowDiv, ShadowMult)



        For iY = minY To maxY
            For iX = minX To maxX

                DistCenterReal = CShort(X2 - iX)
                DistCenterBrilho = CShort(Y2 - iY)


                Dim DistVreal As Short

                DistVreal = CShort(Int(Math.Sqrt((DistCenterReal ^ 2) + (DistCenterBrilho ^ 2))))

                Dim DistVbrilho As Short
                Dim DistXsobreJanela As Short = CShort(X3 - iX)
                Dim DistYsobreJanela As Short = CShort(Y3 - iY)

                DistVbrilho = CShort(Int(Math.Sqrt((DistXsobreJanela ^ 2) + (DistYsobreJanela ^ 2))))

                Dim R As Short
                Dim G As Short
                Dim B As Short


                MixComp = my_Bitmap.GetPixel(iX, iY)
                ' Inside the circle, each channel falls linearly with distance from the highlight
                ' and is clamped at zero. With ShadowMult 1, ShadowDiv 3 and CompR 255, the
                ' highlight pixel gets 255, and a pixel 19 away with Raio 19 gets 255 - 85 = 170.
                If DistVreal < 1 * Raio Then

                    R = CShort(Int(ShadowMult * CompR - (DistVbrilho / Raio * CompR / ShadowDiv)))
                    If R < 0 Then R = 0

                    G = CShort(Int(ShadowMult * CompG - (DistVbrilho / Raio * CompG / ShadowDiv)))
                    If G < 0 Then G = 0

                    B = CShort(Int(ShadowMult * CompB - (DistVbrilho / Raio * CompB / ShadowDiv)))
                    If B < 0 Then B = 0


                    MyBitmap.SetPixel(iX, iY, ColorTranslator.FromOle(RGB(R, G, B)))



                End If

            Next iX

        Next iY

        ' The finished image replaces the blank one made above. It is shown in PictureBox2 at
        ' Index + 1, the same offset used for ColDark.
        BitMapinho(Index) = CType(MyBitmap, Bitmap)
        Form1.PictureBox2(Index + 1).Image = BitMapinho(Index)


    End Sub


    ''' <summary>
    ''' Clears MyBitmap to the background of PictureBox1, then draws a one-pixel anti-aliased circle
    ''' outline of radius Raio in MyColor, with its bounding box starting at the top-left corner.
    ''' </summary>
    Public Sub DrawSoftEl(ByVal Raio As Integer, ByRef MyBitmap As Bitmap, ByVal MyColor As Color)


        Dim g As Graphics = Graphics.FromImage(MyBitmap)
        Dim pn As Pen = New Pen(MyColor, 1)
        g.Clear(Form1.PictureBox1.BackColor)

        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        g.DrawEllipse(pn, 0, 0, 2 * Raio, 2 * Raio)
        g.Dispose() : pn.Dispose()


    End Sub


    ''' <summary>
    ''' Draws the circle outline as four 90-degree arcs, each in the shade that the SombraAt formula
    ''' gives at the centre of that quadrant of the bounding square. GDI+ angles run clockwise from
    ''' the right, so 180 to 270 is upper-left, 270 to 360 upper-right, 0 to 90 lower-right and 90
    ''' to 180 lower-left.
    ''' </summary>
    Public Sub DrawSoftArcs(ByVal Raio As Integer, ByVal Index As Integer, ByRef MyBitmap As Bitmap, ByVal ShadowDiv As Single, ByVal ShadowMult As Single)
        Dim gr As Graphics = Graphics.FromImage(MyBitmap)
        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim X2 As Integer
        Dim Y2 As Integer

        Dim X3 As Short
        Dim Y3 As Short



        X2 = Raio
        Y2 = Raio


        ' Same highlight point as in SombraAt, which passes its already reduced radius.
        X3 = CShort(X2 - Raio / 4)
        Y3 = CShort(Y2 - Raio / 8 * 3)


        Dim DistCenterReal As Short
        Dim DistCenterBrilho As Short
        Dim DistVreal As Short

        Dim R As Short
        Dim G As Short
        Dim B As Short


        Dim minY As Short
        Dim minX As Short

        Dim maxY As Short
        Dim maxX As Short


        Dim RR As Short
        Dim GG As Short
        Dim BB As Short

        minY = CShort(Y2 - Raio)
        maxY = CShort(Y2 + Raio)
        minX = CShort(X2 - Raio)
        maxX = CShort(X2 + Raio)

        Dim pn As Pen

        ' Ra is the sample x and XX the sample y, here the centre of the upper-left quadrant. With
        ' Raio 19 both are CShort(9.5) = 10, giving offsets 4 and 2 from (14, 12) and a truncated
        ' distance of 4.
        Dim Ra As Short = CShort(Raio / 2)
        Dim XX As Short = CShort(Raio / 2)
        DistCenterReal = CShort(X3 - Ra)
        DistCenterBrilho = CShort(Y3 - XX)
        DistVreal = CShort(Int(Math.Sqrt((DistCenterReal ^ 2) + (DistCenterBrilho ^ 2))))


        R = CShort(Int(ShadowMult * CompR - (DistVreal / Raio * CompR / ShadowDiv)))
        If R < 0 Then R = 0
        G = CShort(Int(ShadowMult * CompG - (DistVreal / Raio * CompG / ShadowDiv)))
        If G < 0 Then G = 0
        B = CShort(Int(ShadowMult * CompB - (DistVreal / Raio * CompB / ShadowDiv)))
        If B < 0 Then B = 0


        ' The upper-left shade is kept so it can be averaged with the upper-right one below.
        RR = R
        GG = G
        BB = B

        pn = New Pen(ColorTranslator.FromOle(RGB(R, G, B)), 1)
        gr.DrawArc(pn, 0, 0, 2 * Raio, 2 * Raio, 180, 90)
        pn.Dispose()

        'smallest brightening
        Ra = CShort(Raio * 1.5)
        XX = CShort(Raio / 2)
        DistCenterReal = CShort(X3 - Ra)
        DistCenterBrilho = CShort(Y3 - XX)
        DistVreal = CShort(Int(Math.Sqrt((DistCenterReal ^ 2) + (DistCenterBrilho ^ 2))))


        R = CShort(Int(ShadowMult * CompR - (DistVreal / Raio * CompR / ShadowDiv)))
        If R < 0 Then R = 0
        G = CShort(Int(ShadowMult * CompG - (DistVreal / Raio * CompG / ShadowDiv)))
        If G < 0 Then G = 0
        B = CShort(Int(ShadowMult * CompB - (DistVreal / Raio * CompB / ShadowDiv)))
        If B < 0 Then B = 0


        Dim RDarkTemp As Short
        Dim GDarkTemp As Short
        Dim BDarkTemp As Short
        RDarkTemp = CShort(Int((RR + R) / 2))
        GDarkTemp = CShort(Int((GG + G) / 2))
        BDarkTemp = CShort(Int((BB + B) / 2))

        ColDark(Index + 1) = ColorTranslator.FromOle(RGB(RDarkTemp, GDarkTemp, BDarkTemp))

        pn = New Pen(ColorTranslator.FromOle(RGB(R, G, B)), 1)
        gr.DrawArc(pn, 0, 0, 2 * Raio, 2 * Raio, 270, 90)
        pn.Dispose()


        'smaller dark
        Ra = CShort(Raio * 1.5)
        ' The lower-right sample lies furthest from the highlight, so its arc gets the darkest of
        ' the four shades.
        XX = CShort(Raio * 1.5)
        DistCenterReal = CShort(X3 - Ra)
        DistCenterBrilho = CShort(Y3 - XX)
        DistVreal = CShort(Int(Math.Sqrt((DistCenterReal ^ 2) + (DistCenterBrilho ^ 2))))


        R = CShort(Int(ShadowMult * CompR - (DistVreal / Raio * CompR / ShadowDiv)))
        If R < 0 Then R = 0
        G = CShort(Int(ShadowMult * CompG - (DistVreal / Raio * CompG / ShadowDiv)))
        If G < 0 Then G = 0
        B = CShort(Int(ShadowMult * CompB - (DistVreal / Raio * CompB / ShadowDiv)))
        If B < 0 Then B = 0

        ColDark2(Index + 1) = ColorTranslator.FromOle(RGB(R, G, B))

        pn = New Pen(ColorTranslator.FromOle(RGB(R, G, B)), 1)
        gr.DrawArc(pn, 0, 0, 2 * Raio, 2 * Raio, 0, 90)
        pn.Dispose()

        'medium dark


        Ra = CShort(Raio / 2)
        XX = CShort(Raio * 1.5)
        DistCenterReal = CShort(X3 - Ra)
        DistCenterBrilho = CShort(Y3 - XX)
        DistVreal = CShort(Int(Math.Sqrt((DistCenterReal ^ 2) + (DistCenterBrilho ^ 2))))


        R = CShort(Int(ShadowMult * CompR - (DistVreal / Raio * CompR / ShadowDiv)))
        If R < 0 Then R = 0
        G = CShort(Int(ShadowMult * CompG - (DistVreal / Raio * CompG / ShadowDiv)))
        If G < 0 Then G = 0
        B = CShort(Int(ShadowMult * CompB - (DistVreal / Raio * CompB / ShadowDiv)))
        If B < 0 Then B = 0

        ColDark1(Index + 1) = ColorTranslator.FromOle(RGB(R, G, B))

        pn = New Pen(ColorTranslator.FromOle(RGB(R, G, B)), 1)
        gr.DrawArc(pn, 0, 0, 2 * Raio, 2 * Raio, 90, 90)
        pn.Dispose()
        gr.Dispose()



    End Sub

    ''' <summary>
    ''' Splits an OLE colour into CompR, CompG and CompB by dividing out powers of 256. For RGB(123,
    ''' 139, 248) = 16288635, B is 248, the remainder 35707 gives G = 139, and R is what is left,
    ''' 123.
    ''' </summary>
    Public Sub CompRGBLocal(ByRef MyColor As Integer)

        CompB = CInt(Int(MyColor / 256 / 256))
        Dim resto As Integer
        resto = MyColor - CompB * 256 * 256

        CompG = CInt(Int(resto / 256))

        CompR = resto - CompG * 256


    End Sub
    ''' <summary>
    ''' Stamps the cached sphere for Index onto ToDrawBit with its top-left corner at CX, CY, so
    ''' SombraAt must have built that slot first.
    ''' </summary>
    Public Sub DesenhaSombra(ByVal CX As Long, ByVal CY As Long, ByVal Index As Integer, ByVal IndexRad As Integer, ByVal ToDrawBit As Bitmap)

        Dim ToDrawGraph As Graphics = Graphics.FromImage(ToDrawBit)


        ToDrawGraph.DrawImage(BitMapinho(Index), CSng(CX), CSng(CY))
        ToDrawGraph.Dispose()

    End Sub

    ''' <summary>
    ''' Inverts each channel, so RGB(255, 0, 255) becomes RGB(0, 255, 0). Calling it overwrites
    ''' CompR, CompG and CompB, which changes the colour of any sphere built afterwards.
    ''' </summary>
    Public Function Complement(ByVal Col As Long) As Long


        Dim B As Long
        Dim R As Long
        Dim G As Long

        CompRGBLocal(Col)
        B = CompB
        G = CompG
        R = CompR
        Complement = RGB(255 - R, 255 - G, 255 - B)

    End Function

    ''' <summary>
    ''' Returns blue for colours whose mean channel exceeds 127 and yellow otherwise. White gives
    ''' blue, while RGB(215, 0, 0), with mean 72, gives yellow. Like Complement, it overwrites
    ''' CompR, CompG and CompB.
    ''' </summary>
    Function MaxContrast(ByVal Col As Long) As Long


        Dim B As Long
        Dim R As Long
        Dim G As Long
        Dim I As Long

        CompRGBLocal(Col)
        B = CompB
        G = CompG
        R = CompR

        I = CLng((R + G + B) / 3)

        If I > 127 Then
            Return RGB(0, 0, 255)
        Else : Return RGB(255, 255, 0)
        End If

    End Function

    ''' <summary>
    ''' Replaces commas with periods one at a time until InStr finds none, so "1,5" comes back as
    ''' "1.5" and a string with no comma is returned unchanged.
    ''' </summary>
    Public Function SoPonto(ByVal Inic As String) As String


        While True

            Dim Posicao As Integer = InStr(Inic, ",") 'tira da String os caractere ","
            If Posicao = 0 Then Exit While
            ' Used as a statement, Mid overwrites the character in place in the local copy.
            Mid(Inic, Posicao, 1) = "."

        End While

        Return Inic


    End Function

End Module
