' Renders the current molecule into either the main bitmap or the high-resolution copy bitmap,
' then refreshes PictureBox1. It resets the per-call depth order (ZO) and drawn-bond matrix (BM),
' sorts atom indices by zd, and walks them from largest zd to smallest so atoms with smaller zd
' are painted over the rest. For each atom it draws the atom disc or shaded sprite, then every
' single, double and triple bond not yet marked in BM, and finally any number or symbol label.
' Bonds are split at a point weighted by the two radii, so each half takes its own atom's pen
' colors.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Sub DisplayStructure()
        Dim gText As Graphics
        Dim Bmp As Bitmap
        ' CopiandoHR picks the target: MainBitmap is cleared to the picture box back color, while
        ' CpyHRBitmap is cleared to white; Bmp keeps the chosen bitmap so DesenhaSombra draws onto
        ' the same surface as gText.
        If CopiandoHR = False Then
            gText = Graphics.FromImage(MainBitmap)
            gText.Clear(PictureBox1.BackColor)
            Bmp = MainBitmap
        Else
            gText = Graphics.FromImage(CpyHRBitmap)
            gText.Clear(Color.White)
            Bmp = CpyHRBitmap
        End If
        gText.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Brush in the background color, used later to blank a circle under each atom label so the
        ' text stays readable over bonds.
        Dim Bb As New SolidBrush(PictureBox1.BackColor)

        ' ZO holds atom indices 1..NAtom in depth order; it is rebuilt on every call, so the order
        ' always matches the current zd values.
        ReDim ZO(NAtom)
        ' BM(p, q) records that the bond between atoms p and q has already been drawn; it is set
        ' symmetrically below, so a bond listed on both atoms is painted only once per render.
        ReDim BM(NAtom, NAtom)
        Dim BkColor As Integer = ColorTranslator.ToOle(PictureBox1.BackColor)
        ' MaxContrast receives the background as an OLE color integer and returns one too; the
        ' result colors the crosshair pen and the label text brush.
        Dim MaxContrs As Integer = MaxContrast(BkColor)
        Dim ContrastColor As Color = ColorTranslator.FromOle(MaxContrs)
        Dim pn As New Pen(ContrastColor)
        Dim BbH As New SolidBrush(ContrastColor)

        ' Slot 2 of hPen and hPenS is recolored on every render: light gray only on a pure white
        ' background in solid mode when MudouCorH is False, otherwise ColHydrogen.
        If BkColor = RGB(255, 255, 255) And SolidColor = True And MudouCorH = False Then
            hPen(2).Color = Color.LightGray
            hPenS(2).Color = Color.LightGray
        Else
            hPen(2).Color = ColorTranslator.FromOle(ColHydrogen)
            hPenS(2).Color = ColorTranslator.FromOle(ColHydrogen)
        End If

        Dim cz As Single
        Dim A1 As Single : Dim Aa1 As Single : Dim A3 As Single
        ' Crosshair is two lines through the picture box center plus a 6-pixel circle centered
        ' there.
        If CrossHair = True Then
            A1 = CSng(PictureBox1.Width / 2)
            Aa1 = PictureBox1.Height
            A3 = PictureBox1.Width
            cz = CSng(PictureBox1.Height / 2)
            gText.DrawLine(pn, A1, 0, A1, Aa1)
            gText.DrawLine(pn, 0, cz, A3, cz)
            gText.DrawEllipse(pn, A1 - 3, cz - 3, 6, 6)
        End If

        Dim i, a, tmp As Short

        For i = 1 To NAtom
            ' Row i-1 holds atom i, so when ShowXYZ is set the grid must already have at least
            ' NAtom rows or the indexer throws.
            If ShowXYZ = True Then
                DataGridView1.Rows(i - 1).Cells(1).Value = xd(i)
                DataGridView1.Rows(i - 1).Cells(2).Value = yd(i)
                DataGridView1.Rows(i - 1).Cells(3).Value = zd(i)
            End If
            ZO(i) = i
        Next

        Dim Fim As Short
        ' Exchange sort, ascending by zd: for each slot i, any later slot with a smaller zd is
        ' swapped in. Example: zd(1)=5, zd(2)=1, zd(3)=3 gives ZO = 2, 3, 1.
        For i = 1 To NAtom
            Fim = NAtom
            For a = i + 1 To Fim
                If zd(ZO(a)) < zd(ZO(i)) Then
                    tmp = ZO(i)
                    ZO(i) = ZO(a)
                    ZO(a) = tmp
                End If
            Next
        Next

        Dim xcc, xss, yss, ra, e, t, yy, w As Single
        Dim Coord, terc As Single

        Dim at As Short
        ' Walking ZO backward paints the atom with the largest zd first; with the example above,
        ' atom 1 is drawn, then atom 3, then atom 2 on top.
        For at = NAtom To 1 Step -1
            If ShowAt Then
                ' Atoms of type 20 are drawn as two circles of the atom's radius, one shifted up
                ' and one shifted down by twice the radius from the usual spot, and they get no
                ' bonds.
                If Typ1(ZO(at)) = 20 Then
                    A1 = xd(ZO(at)) - Rad(ZO(at))
                    Aa1 = yd(ZO(at)) - Rad(ZO(at)) - 2 * Rad(ZO(at))
                    A3 = yd(ZO(at)) - Rad(ZO(at)) + 2 * Rad(ZO(at))
                    If SolidColor Then
                        gText.FillEllipse(hBrush(ImgDatIndex(ZO(at)) + 1), A1, Aa1, 2 * Rad(ZO(at)), 2 * Rad(ZO(at)))
                        gText.FillEllipse(hBrush(ImgDatIndex(ZO(at)) + 1), A1, A3, 2 * Rad(ZO(at)), 2 * Rad(ZO(at)))
                    ElseIf Sombrear Then
                        ' In shaded mode the sprite origin is passed one pixel right and down from
                        ' the circle's bounding-box corner.
                        DesenhaSombra(A1 + 1, Aa1 + 1, ImgDatIndex(ZO(at)), ZO(at), Bmp)
                        DesenhaSombra(A1 + 1, A3 + 1, ImgDatIndex(ZO(at)), ZO(at), Bmp)
                    End If
                Else
                    A1 = xd(ZO(at)) - Rad(ZO(at))
                    Aa1 = yd(ZO(at)) - Rad(ZO(at))
                    If SolidColor Then
                        gText.FillEllipse(hBrush(ImgDatIndex(ZO(at)) + 1), A1, Aa1, 2 * Rad(ZO(at)), 2 * Rad(ZO(at)))
                    ElseIf Sombrear Then
                        DesenhaSombra(A1 + 1, Aa1 + 1, ImgDatIndex(ZO(at)), ZO(at), Bmp)
                    End If
                End If
            End If
            'Para todos os átomos ligados ao átomo mais pequeno
            'Desenha ligação Simples
            For i = 1 To NSB(ZO(at))
                ' A bond touching a type-20 atom is skipped, and BM is left unset for it.
                If Typ1(ZO(at)) = 20 Or Typ1(WSB(ZO(at), i)) = 20 Then
                    ' do not draw the bond
                ElseIf BM(ZO(at), WSB(ZO(at), i)) = False Then
                    A1 = xd(ZO(at)) : Aa1 = yd(ZO(at)) : A3 = zd(ZO(at))
                    xcc = xd(WSB(ZO(at), i)) : yss = yd(WSB(ZO(at), i)) : terc = zd(WSB(ZO(at), i))
                    ra = Math.Abs(xcc - A1)
                    ' Coord splits the bond in proportion to the radii, measured from this atom.
                    ' Example: A1=100, xcc=160, radii 10 and 20 give Coord = 60*10/30 = 20, so xss
                    ' = 120: the first third is in this atom's color and the rest in the
                    ' neighbor's.
                    Coord = ra * Rad(ZO(at)) / (Rad(ZO(at)) + Rad(WSB(ZO(at), i)))
                    ' calculando a coordenada do ponto de contato da ligação com o circulo do atomo MENOR
                    If A1 < xcc Then
                        xss = A1 + Coord
                    ElseIf xcc < A1 Then
                        xss = A1 - Coord
                    Else
                        xss = A1
                    End If
                    ra = Math.Abs(yss - Aa1)
                    Coord = ra * Rad(ZO(at)) / (Rad(ZO(at)) + Rad(WSB(ZO(at), i)))
                    ' Calculando a coordenada Y do ponto de contato da ligação com o circulo do atomo MENOR
                    If Aa1 < yss Then
                        yy = Aa1 + Coord
                    ElseIf yss < Aa1 Then
                        yy = Aa1 - Coord
                    Else
                        yy = Aa1
                    End If
                    ' se atraz do átomo
                    If terc <= A3 And ShowAt = True Then
                        ' Encurtando o raio na profundidade para simular ligação entrando no atomo
                        Dim distanciaDoCentro As Double = Math.Sqrt((xcc - A1) ^ 2 + (A3 - terc) ^ 2)
                        ' When the neighbor's zd is not greater than this atom's and atoms are
                        ' shown, the bond's start moves from the center to the atom's surface
                        ' along the bond direction. angB1 is the elevation above the x-z plane and
                        ' angB2 is the angle between the x and z offsets; B3/B4 are the projected
                        ' surface point.
                        Dim angB1 As Double
                        If distanciaDoCentro = 0 Then
                            ' The x and z offsets are both zero, so Atan has no usable divisor;
                            ' this fixed angle is then caught on the B4 line, which uses the full
                            ' radius straight up or down.
                            angB1 = 0.7853981633974475
                        Else
                            angB1 = Math.Atan((Aa1 - yss) / distanciaDoCentro)
                        End If
                        Dim B4 As Double = Aa1 - Rad(ZO(at)) * Math.Sin(angB1)
                        ' With the fallback angle, B4 is the center plus or minus the full radius
                        ' toward the neighbor; if the neighbor is also level (sign 0), B4 stays at
                        ' the center.
                        If angB1 = 0.7853981633974475 Then B4 = Aa1 + Math.Sign(yss - Aa1) * Rad(ZO(at))
                        Dim angB2 As Double
                        ' If the x offset is zero, B3 falls to the A1 branch below, so angB2 only
                        ' matters when xcc differs from A1.
                        If xcc - A1 = 0 Then
                            angB2 = 0.7853981633974475
                        Else
                            angB2 = Math.Atan((A3 - terc) / Math.Abs(xcc - A1))
                        End If
                        Dim B3 As Double
                        If xcc > A1 Then
                            B3 = A1 + Rad(ZO(at)) * Math.Cos(angB1) * Math.Cos(angB2)
                        ElseIf xcc < A1 Then
                            B3 = A1 - Rad(ZO(at)) * Math.Cos(angB1) * Math.Cos(angB2)
                        Else
                            B3 = A1
                        End If
                        ' Only the start point moves; xss/yy were computed from the centers, so
                        ' the color split point stays where it was.
                        A1 = CSng(B3) : Aa1 = CSng(B4)
                    End If
                    ' The full-length hPenCz line goes down first, and the colored halves drawn
                    ' next paint over it.
                    gText.DrawLine(hPenCz, A1, Aa1, xcc, yss)
                    ' se desenhando com SolidColor = False gerando bicolor no desebho dos bonds
                    If SolidColor = False Then
                        gText.DrawLine(hPenDark2(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPenDark2(ImgDatIndex(WSB(ZO(at), i)) + 1), xss, yy, xcc, yss)
                        gText.DrawLine(hPenDark1(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPenDark1(ImgDatIndex(WSB(ZO(at), i)) + 1), xss, yy, xcc, yss)
                        gText.DrawLine(hPenDark(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPenDark(ImgDatIndex(WSB(ZO(at), i)) + 1), xss, yy, xcc, yss)
                        gText.DrawLine(hPen(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPen(ImgDatIndex(WSB(ZO(at), i)) + 1), xss, yy, xcc, yss)
                    ElseIf SolidColor Then
                        gText.DrawLine(hPenS(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPenS(ImgDatIndex(WSB(ZO(at), i)) + 1), xss, yy, xcc, yss)
                    End If
                    ' Both directions are marked, so the neighbor's own bond lists skip this pair
                    ' when its turn comes.
                    BM(ZO(at), WSB(ZO(at), i)) = True
                    BM(WSB(ZO(at), i), ZO(at)) = True
                End If
            Next
            ' Draw Double Bonds
            For i = 1 To NDB(ZO(at))
                ' Double bonds use the same split point and surface shortening as single bonds,
                ' then draw two copies offset to either side.
                If BM(ZO(at), WDB(ZO(at), i)) = False Then
                    A1 = xd(ZO(at)) : Aa1 = yd(ZO(at)) : A3 = zd(ZO(at))
                    xcc = xd(WDB(ZO(at), i)) : yss = yd(WDB(ZO(at), i)) : terc = zd(WDB(ZO(at), i))
                    ra = Math.Abs(xcc - A1)
                    Coord = ra * Rad(ZO(at)) / (Rad(ZO(at)) + Rad(WDB(ZO(at), i)))
                    ' calculando a coordenada do ponto de contato da ligação com o circulo do atomo MENOR
                    If A1 < xcc Then
                        xss = A1 + Coord
                    ElseIf xcc < A1 Then
                        xss = A1 - Coord
                    Else
                        xss = A1
                    End If
                    ra = Math.Abs(yss - Aa1)
                    Coord = ra * Rad(ZO(at)) / (Rad(ZO(at)) + Rad(WDB(ZO(at), i)))
                    ' Calculando a coordenada Y do ponto de contato da ligação com o circulo do atomo MENOR
                    If Aa1 < yss Then
                        yy = Aa1 + Coord
                    ElseIf yss < Aa1 Then
                        yy = Aa1 - Coord
                    Else
                        yy = Aa1
                    End If
                    ' mDB is the slope of the perpendicular to the bond. (w, e) below has length t
                    ' and is at right angles to the bond, so the two lines sit t pixels from the
                    ' center line on each side.
                    Dim mDB As Double = (xcc - A1) / (Aa1 - yss)
                    t = DistSepDupla
                    ' Example: dx=30, Aa1-yss=40, t=4 give mDB=0.75, w=-3.2, e=-2.4, an offset of
                    ' length 4. When xcc equals A1, mDB is 0, so w=-t and e=0 and the lines shift
                    ' only in x.
                    w = CSng(-Math.Sqrt((t ^ 2) / (1 + (mDB ^ 2))))
                    e = CSng(w * mDB)
                    ' A bond level on screen has no finite slope (w * mDB gives NaN); its lines go above and below it.
                    If Aa1 = yss Then w = 0 : e = t
                    ' se atraz do átomo
                    If ShowAt = True Then
                        ' The surface shortening runs after w and e are fixed, so the offsets keep
                        ' the bond's own direction while the start point moves.
                        If terc <= A3 Then
                            ' Encurtando o raio na profundidade para simular ligação entrando no atomo
                            ' calculando o angulo da ligação no X
                            Dim distanciaDoCentro As Double = Math.Sqrt((xcc - A1) ^ 2 + (A3 - terc) ^ 2)
                            Dim angB1 As Double
                            If distanciaDoCentro = 0 Then
                                angB1 = 0.7853981633974475
                            Else
                                angB1 = Math.Atan((Aa1 - yss) / distanciaDoCentro)
                            End If
                            Dim B4 As Double = Aa1 - Rad(ZO(at)) * Math.Sin(angB1)
                            If angB1 = 0.7853981633974475 Then B4 = Aa1 + Math.Sign(yss - Aa1) * Rad(ZO(at))
                            Dim angB2 As Double
                            If xcc - A1 = 0 Then
                                angB2 = 0.7853981633974475
                            Else
                                angB2 = Math.Atan((A3 - terc) / Math.Abs(xcc - A1))
                            End If
                            Dim B3 As Double
                            If xcc > A1 Then
                                B3 = A1 + Rad(ZO(at)) * Math.Cos(angB1) * Math.Cos(angB2)
                            ElseIf xcc < A1 Then
                                B3 = A1 - Rad(ZO(at)) * Math.Cos(angB1) * Math.Cos(angB2)
                            Else
                                B3 = A1
                            End If
                            A1 = CSng(B3) : Aa1 = CSng(B4)
                        End If
                    End If
                    ' Both offset lines are drawn full length in hPenCz before the colored halves
                    ' are laid over them.
                    gText.DrawLine(hPenCz, A1 + w, Aa1 + e, xcc + w, yss + e)
                    gText.DrawLine(hPenCz, A1 - w, Aa1 - e, xcc - w, yss - e)

                    gText.DrawLine(hPenCz, A1 + w, Aa1 + e, xcc + w, yss + e)
                    gText.DrawLine(hPenCz, A1 - w, Aa1 - e, xcc - w, yss - e)
                    ' Each offset line gets the same layering and two-color split as a single
                    ' bond, with the split point shifted by the same (w, e).
                    If SolidColor = False Then
                        gText.DrawLine(hPenDark2(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPenDark2(ImgDatIndex(WDB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPenDark2(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPenDark2(ImgDatIndex(WDB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)

                        gText.DrawLine(hPenDark1(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPenDark1(ImgDatIndex(WDB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPenDark1(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPenDark1(ImgDatIndex(WDB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)

                        gText.DrawLine(hPenDark(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPenDark(ImgDatIndex(WDB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPenDark(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPenDark(ImgDatIndex(WDB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)

                        gText.DrawLine(hPen(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPen(ImgDatIndex(WDB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPen(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPen(ImgDatIndex(WDB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)
                    Else
                        gText.DrawLine(hPenS(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPenS(ImgDatIndex(WDB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPenS(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPenS(ImgDatIndex(WDB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)
                    End If

                    BM(ZO(at), WDB(ZO(at), i)) = True
                    BM(WDB(ZO(at), i), ZO(at)) = True
                End If
            Next i

            ' Draw Triple bonds
            For i = 1 To NTB(ZO(at))
                ' Triple bonds repeat the double-bond geometry with DistSepTripla as the offset,
                ' plus a third line along the center.
                If BM(ZO(at), WTB(ZO(at), i)) = False Then
                    A1 = xd(ZO(at)) : Aa1 = yd(ZO(at)) : A3 = zd(ZO(at))
                    xcc = xd(WTB(ZO(at), i)) : yss = yd(WTB(ZO(at), i)) : terc = zd(WTB(ZO(at), i))
                    ra = Math.Abs(xcc - A1)
                    Coord = ra * Rad(ZO(at)) / (Rad(ZO(at)) + Rad(WTB(ZO(at), i)))
                    ' calculando a coordenada do ponto de contato da ligação com o circulo do atomo MENOR
                    If A1 < xcc Then
                        xss = A1 + Coord
                    ElseIf xcc < A1 Then
                        xss = A1 - Coord
                    Else
                        xss = A1
                    End If
                    ra = Math.Abs(yss - Aa1)
                    Coord = ra * Rad(ZO(at)) / (Rad(ZO(at)) + Rad(WTB(ZO(at), i)))
                    ' Calculando a coordenada Y do ponto de contato da ligação com o circulo do atomo MENOR
                    If Aa1 < yss Then
                        yy = Aa1 + Coord
                    ElseIf yss < Aa1 Then
                        yy = Aa1 - Coord
                    Else
                        yy = Aa1
                    End If
                    Dim mDB As Double = (xcc - A1) / (Aa1 - yss)
                    t = DistSepTripla
                    w = CSng(-Math.Sqrt((t ^ 2) / (1 + (mDB ^ 2))))
                    e = CSng(w * mDB)
                    ' A bond level on screen has no finite slope (w * mDB gives NaN); its lines go above and below it.
                    If Aa1 = yss Then w = 0 : e = t
                    ' se atraz do átomo
                    If ShowAt = True Then
                        If terc <= A3 Then
                            ' Encurtando o raio na profundidade para simular ligação entrando no atomo
                            ' calculando o angulo da ligação no X
                            Dim distanciaDoCentro As Double = Math.Sqrt((xcc - A1) ^ 2 + (A3 - terc) ^ 2)
                            Dim angB1 As Double
                            If distanciaDoCentro = 0 Then
                                angB1 = 0.7853981633974475
                            Else
                                angB1 = Math.Atan((Aa1 - yss) / distanciaDoCentro)
                            End If
                            Dim B4 As Double = Aa1 - Rad(ZO(at)) * Math.Sin(angB1)
                            If angB1 = 0.7853981633974475 Then B4 = Aa1 + Math.Sign(yss - Aa1) * Rad(ZO(at))
                            Dim angB2 As Double
                            If xcc - A1 = 0 Then
                                angB2 = 0.7853981633974475
                            Else
                                angB2 = Math.Atan((A3 - terc) / Math.Abs(xcc - A1))
                            End If
                            Dim B3 As Double
                            If xcc > A1 Then
                                B3 = A1 + Rad(ZO(at)) * Math.Cos(angB1) * Math.Cos(angB2)
                            ElseIf xcc < A1 Then
                                B3 = A1 - Rad(ZO(at)) * Math.Cos(angB1) * Math.Cos(angB2)
                            Else
                                B3 = A1
                            End If
                            A1 = CSng(B3) : Aa1 = CSng(B4)
                        End If
                    End If
                    gText.DrawLine(hPenCz, A1 + w, Aa1 + e, xcc + w, yss + e)
                    gText.DrawLine(hPenCz, A1 - w, Aa1 - e, xcc - w, yss - e)
                    ' The center line is drawn with the same pens as the two offset lines, so all
                    ' three get identical layering.
                    gText.DrawLine(hPenCz, A1, Aa1, xcc, yss)
                    If SolidColor = False Then
                        gText.DrawLine(hPenDark2(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPenDark2(ImgDatIndex(WTB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPenDark2(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPenDark2(ImgDatIndex(WTB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)
                        gText.DrawLine(hPenDark2(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPenDark2(ImgDatIndex(WTB(ZO(at), i)) + 1), xss, yy, xcc, yss)

                        gText.DrawLine(hPenDark1(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPenDark1(ImgDatIndex(WTB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPenDark1(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPenDark1(ImgDatIndex(WTB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)
                        gText.DrawLine(hPenDark1(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPenDark1(ImgDatIndex(WTB(ZO(at), i)) + 1), xss, yy, xcc, yss)

                        gText.DrawLine(hPenDark(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPenDark(ImgDatIndex(WTB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPenDark(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPenDark(ImgDatIndex(WTB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)
                        gText.DrawLine(hPenDark(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPenDark(ImgDatIndex(WTB(ZO(at), i)) + 1), xss, yy, xcc, yss)

                        gText.DrawLine(hPen(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPen(ImgDatIndex(WTB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPen(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPen(ImgDatIndex(WTB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)
                        gText.DrawLine(hPen(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPen(ImgDatIndex(WTB(ZO(at), i)) + 1), xss, yy, xcc, yss)
                    Else
                        gText.DrawLine(hPenS(ImgDatIndex(ZO(at)) + 1), A1 + w, Aa1 + e, xss + w, yy + e)
                        gText.DrawLine(hPenS(ImgDatIndex(WTB(ZO(at), i)) + 1), xss + w, yy + e, xcc + w, yss + e)
                        gText.DrawLine(hPenS(ImgDatIndex(ZO(at)) + 1), A1 - w, Aa1 - e, xss - w, yy - e)
                        gText.DrawLine(hPenS(ImgDatIndex(WTB(ZO(at), i)) + 1), xss - w, yy - e, xcc - w, yss - e)
                        gText.DrawLine(hPenS(ImgDatIndex(ZO(at)) + 1), A1, Aa1, xss, yy)
                        gText.DrawLine(hPenS(ImgDatIndex(WTB(ZO(at), i)) + 1), xss, yy, xcc, yss)
                    End If
                    ' As with the other bond kinds, both BM entries are set so this pair is drawn
                    ' once.
                    BM(ZO(at), WTB(ZO(at), i)) = True
                    BM(WTB(ZO(at), i), ZO(at)) = True
                End If
            Next i

            ' desenha numero atomo
            If LigNumb Then
                ' The label sits on a 30-pixel disc filled with the background color and centered
                ' on the atom, which hides the bond ends beneath it.
                Const fatorDim As Short = 15
                Dim FntA As New Font("Arial", 12, FontStyle.Bold)
                A1 = xd(ZO(at)) - fatorDim : Aa1 = yd(ZO(at)) - fatorDim
                gText.FillEllipse(Bb, A1, Aa1, fatorDim * 2, fatorDim * 2)
                Aa1 += 6
                ' The text starts 6 pixels below the disc's top; single-digit numbers are nudged 7
                ' pixels right and longer ones 3, to roughly center them on the disc.
                If ZO(at) < 10 Then A1 = A1 + 7 Else A1 = A1 + 3
                gText.DrawString(CStr(ZO(at)), FntA, BbH, A1, Aa1)
                FntA.Dispose()
            ElseIf LigSymb Then ' desenha simbolo atomo
                Const fatorDim As Short = 15
                Dim FntA As New Font("Arial", 12, FontStyle.Bold)
                A1 = xd(ZO(at)) - fatorDim : Aa1 = yd(ZO(at)) - fatorDim
                gText.FillEllipse(Bb, A1, Aa1, fatorDim * 2, fatorDim * 2)
                Aa1 += 6
                ' The symbol label uses the same disc and nudge, based on the symbol's character
                ' count instead of the digit count.
                If Len(Sy(ZO(at))) = 1 Then A1 = A1 + 7 Else A1 = A1 + 3
                gText.DrawString(Sy(ZO(at)), FntA, BbH, A1, Aa1)
                FntA.Dispose()
            End If
            ' DispN is checked on its own, so the atom number can appear at the upper-right of the
            ' atom's bounding circle as well as a LigNumb or LigSymb label.
            If DispN Then
                Dim FntA As New Font("Arial", 12, FontStyle.Bold)
                ' Labels are drawn inside the depth loop, so an atom painted later can cover an
                ' earlier atom's label.
                A1 = xd(ZO(at)) + Rad(ZO(at))
                Aa1 = yd(ZO(at)) - Rad(ZO(at))
                gText.DrawString(CStr(ZO(at)), FntA, BbH, A1, Aa1)
                FntA.Dispose()
            End If
        Next
        ' All GDI objects created in this call are released here; the bitmaps and the shared pen
        ' arrays are not, as they live beyond this call.
        gText.Dispose() : Bb.Dispose() : pn.Dispose() : BbH.Dispose()
        PictureBox1.Refresh()
    End Sub

End Class
