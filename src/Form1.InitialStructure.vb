' Loads a fixed 28-atom structure into the form's shared per-atom arrays. It sets the atom count
' and resizes every per-atom array to that count. Atoms 1–10 are filled as carbons and atoms 11–28
' as hydrogens, each with coordinates and a list of single-bond partners. PreencherTabelas and
' DihAngleCalc are called only after every array has been sized and filled.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ',xds,yds,zds - x,y,z for Small molecule vertexes (without any rotation)
    ' 5 rows of groups (1, 2, 3 or 4) for each of the NAtom atoms

    Public Sub CarregarEstruturaInicial()

        Dim I As Integer

        ' NAtom sets the size of every ReDim below. Index 0 of each array is left unused, because
        ' the loops and the bond entries start at 1.
        NAtom = 28

        MultXYZ = 100.7622!

        DispAdd(1) = 822.6301!
        DispAdd(2) = 362.7836!
        DispAdd(3) = 700.403!

        'Sfer-Njob = Mak-Sfer
        AtSizMult = AtSizMultDefault

        ' ReDim without Preserve throws away any previous structure. Every array not assigned
        ' below (Typ1, Typ2, QSubst, NDB, NTB, NPB, WDB, WTB, WPB, AtomBlink and others) therefore
        ' starts at zero or Nothing. The two-dimensional bond tables have columns 0–4, but only
        ' columns 1–4 are used.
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

        ' Ok
        'cell Atoms
        For I = 1 To 10
            ' Atoms 1–10 get carbon defaults: four single-bond partners, image index 0, and radii
            ' 170 and 22. For each atom, NSubst and NSB must equal the number of WSB columns
            ' filled below.
            axb(I) = 0
            nxb(I) = 0
            NSubst(I) = 4
            NSB(I) = 4
            NDB(I) = 0
            NTB(I) = 0
            ImgDatIndex(I) = 0
            Sy(I) = "C"
            RadOrig(I) = 170
            Rad(I) = 22
        Next I

        'Ok
        xc(1) = -3.71405!
        yc(1) = 0.0431!
        zc(1) = -4.50495!
        ' A WSB row lists an atom's single-bond partners, and each bond appears in both atoms'
        ' rows, e.g. row 1 lists 2 and row 2 lists 1. Carbons 1-2-3-4-5-6 close one six-membered
        ' ring, and 5-7-9-10-8-6 closes a second ring that shares atoms 5 and 6.
        WSB(1, 1) = 2
        WSB(1, 2) = 6
        WSB(1, 3) = 11
        WSB(1, 4) = 12

        'Ok
        xc(2) = -2.24661!
        yc(2) = 0.35008!
        zc(2) = -4.17521!
        WSB(2, 1) = 1
        WSB(2, 2) = 3
        WSB(2, 3) = 13
        WSB(2, 4) = 14

        'Ok
        xc(3) = -1.78969!
        yc(3) = -0.43601!
        zc(3) = -2.93932!
        WSB(3, 1) = 2
        WSB(3, 2) = 4
        WSB(3, 3) = 15
        WSB(3, 4) = 16

        'Ok
        xc(4) = -2.6979!
        yc(4) = -0.13822!
        zc(4) = -1.73769!
        WSB(4, 1) = 3
        WSB(4, 2) = 5
        WSB(4, 3) = 17
        WSB(4, 4) = 18

        'Ok
        xc(5) = -4.16919!
        yc(5) = -0.45711!
        zc(5) = -2.05954!
        WSB(5, 1) = 4
        WSB(5, 2) = 6
        WSB(5, 3) = 7
        WSB(5, 4) = 19

        'Ok
        xc(6) = -4.65942!
        yc(6) = 0.29199!
        zc(6) = -3.31491!
        WSB(6, 1) = 5
        WSB(6, 2) = 1
        WSB(6, 3) = 8
        WSB(6, 4) = 20

        'Ok
        xc(7) = -5.10492!
        yc(7) = -0.19449!
        zc(7) = -0.8649!
        WSB(7, 1) = 5
        WSB(7, 2) = 9
        WSB(7, 3) = 21
        WSB(7, 4) = 22

        'Ok
        xc(8) = -4.88038!
        yc(8) = 1.79054!
        zc(8) = -3.04035!
        ' Partners within a row are not sorted (10 comes before 6 here), so when editing, keep
        ' each bond listed in both rows rather than relying on order.
        WSB(8, 1) = 10
        WSB(8, 2) = 6
        WSB(8, 3) = 23
        WSB(8, 4) = 24

        'Ok
        xc(9) = -5.3314!
        yc(9) = 1.30093!
        zc(9) = -0.60281!
        WSB(9, 1) = 7
        WSB(9, 2) = 10
        WSB(9, 3) = 25
        WSB(9, 4) = 26

        'Ok
        xc(10) = -5.84603!
        yc(10) = 2.00363!
        zc(10) = -1.86599!
        WSB(10, 1) = 9
        WSB(10, 2) = 8
        WSB(10, 3) = 27
        WSB(10, 4) = 28

        ' Ok
        ' H atoms
        For I = 11 To NAtom
            ' Atoms 11–28 get hydrogen defaults. With NSubst and NSB set to 1, only WSB column 1
            ' is filled for these atoms.
            axb(I) = 0
            nxb(I) = 0
            NSubst(I) = 1
            NSB(I) = 1
            NDB(I) = 0
            NTB(I) = 0
            ImgDatIndex(I) = 1
            Sy(I) = "H"
            RadOrig(I) = 100
            Rad(I) = 13
        Next I

        'Ok
        xc(11) = -4.04122!
        yc(11) = 0.64381!
        zc(11) = -5.3868!
        ' Each hydrogen's single partner is the carbon that lists it. For example, 11 and 12 both
        ' point to 1, matching WSB(1,3) and WSB(1,4). Carbons 5 and 6 carry only one hydrogen each
        ' (19 and 20), because another of their four slots holds the bond that joins the two
        ' rings.
        WSB(11, 1) = 1

        'Ok
        xc(12) = -3.78871!
        yc(12) = -1.02918!
        zc(12) = -4.80651!
        WSB(12, 1) = 1

        'Ok
        xc(13) = -2.1138!
        yc(13) = 1.44266!
        zc(13) = -3.99609!
        WSB(13, 1) = 2

        'Ok
        xc(14) = -1.60041!
        yc(14) = 0.09005!
        zc(14) = -5.04809!
        WSB(14, 1) = 2

        'Ok
        xc(15) = -1.81268!
        yc(15) = -1.52919!
        zc(15) = -3.16326!
        WSB(15, 1) = 3

        'Ok
        xc(16) = -0.73222!
        yc(16) = -0.17543!
        zc(16) = -2.69241!
        WSB(16, 1) = 3

        'Ok
        xc(17) = -2.57928!
        yc(17) = 0.93139!
        zc(17) = -1.45101!
        WSB(17, 1) = 4

        'Ok
        xc(18) = -2.36237!
        yc(18) = -0.7429!
        zc(18) = -0.8614!
        WSB(18, 1) = 4

        'Ok
        xc(19) = -4.21201!
        yc(19) = -1.55299!
        zc(19) = -2.27954!
        WSB(19, 1) = 5

        'Ok
        xc(20) = -5.65882!
        yc(20) = -0.12708!
        zc(20) = -3.59197!
        WSB(20, 1) = 6

        'Ok
        xc(21) = -6.09454!
        yc(21) = -0.6683!
        zc(21) = -1.07096!
        WSB(21, 1) = 7

        'Ok
        xc(22) = -4.70299!
        yc(22) = -0.68664!
        zc(22) = 0.05261!
        WSB(22, 1) = 7

        'Ok
        xc(23) = -5.29165!
        yc(23) = 2.2859!
        zc(23) = -3.95227!
        WSB(23, 1) = 8

        'Ok
        xc(24) = -3.915!
        yc(24) = 2.29627!
        zc(24) = -2.811!
        WSB(24, 1) = 8

        'Ok
        xc(25) = -6.0659!
        yc(25) = 1.43235!
        zc(25) = 0.22806!
        WSB(25, 1) = 9

        'Ok
        xc(26) = -4.38231!
        yc(26) = 1.77993!
        zc(26) = -0.26631!
        WSB(26, 1) = 9

        'Ok
        xc(27) = -6.85257!
        yc(27) = 1.60154!
        zc(27) = -2.13232!
        WSB(27, 1) = 10

        'Ok
        xc(28) = -5.97239!
        yc(28) = 3.09556!
        zc(28) = -1.66896!
        WSB(28, 1) = 10

        ' This call and DihAngleCalc run only after all coordinates and bond tables above are
        ' complete.
        PreencherTabelas()

        DihAngleCalc()

    End Sub
End Class
