' Fits atom coordinates into PictureBox1 by picking a scale and offsets, then shrinking the scale
' until every atom sits inside a 28-pixel margin.
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D


Imports System.Math


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Ajustar Janela"

    Public Sub AjustarJanela()
        ' Starting scale spans 70% of the width over maxL; width 500 and maxL 10 give 35.
        MultXYZ = 0.7 * PictureBox1.Width / maxL

adjust:

        ' This maps the coordinate midpoint to half the width, and y's to half the height.
        DispAdd(1) = PictureBox1.Width / 2 - MultXYZ * (xmin + xmax) / 2
        DispAdd(2) = PictureBox1.Height / 2 - MultXYZ * (ymin + ymax) / 2
        ' z is centred on half the width, as x is.
        DispAdd(3) = PictureBox1.Width / 2 - MultXYZ * (zmin + zmax) / 2

        For i As Integer = 1 To NAtom Step 1
            xd(i) = xc(i) * MultXYZ + DispAdd(1)
            yd(i) = yc(i) * MultXYZ + DispAdd(2)
            zd(i) = zc(i) * MultXYZ + DispAdd(3)
            xds(i) = xd(i)
            yds(i) = yd(i)
            zds(i) = zd(i)
        Next

        For i As Integer = 1 To NAtom Step 1
            ' Any atom within 28 pixels of an edge cuts the scale by 10% and recomputes all
            ' offsets and positions.
            If xd(i) < 28 Or xd(i) > PictureBox1.Width - 28 Or yd(i) < 28 Or yd(i) > PictureBox1.Height - 28 Then
                MultXYZ = 0.9 * MultXYZ
                GoTo adjust
            End If
        Next
    End Sub

#End Region

End Class
