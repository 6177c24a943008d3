Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports WindowsApplication1

''' <summary>
''' Each step runs on the form thread through NaJanela, and a test that needs a known start calls
''' Reiniciar, after which the built-in structure has 47 atoms with copper at 26, whatever earlier
''' tests left behind.
''' </summary>
Public Class ArquivoTests

    <Fact>
    Sub SavedStructureOpensBackToSameAtomsBondsAndSymbols()
        NaJanela(Sub()
                     Reiniciar()
                     ' The x of atom 5 is taken before saving so that the reopened file can be
                     ' compared with it exactly, not just approximately.
                     Dim x5 As Single = CType(Campo("xc"), Single())(5)
                     F.SaveFileDialog1.FileName = Temp("roundtrip.dmx")
                     F.SaveStruct()
                     ' Loading the 28-atom initial structure between saving and opening means that
                     ' the 47 atoms, the Cu at 26 and the two blinking atoms checked afterwards
                     ' can only have come back from the file, not from memory.
                     F.CarregarEstruturaInicial()
                     Assert.Equal(28, NAtom)
                     F.OpenFileDialog1.FileName = Temp("roundtrip.dmx")
                     F.AbrirEstrutura()
                     Assert.Equal(47, NAtom)
                     Assert.Equal(x5, CType(Campo("xc"), Single())(5))
                     Assert.Equal(2, NSB(2)) : Assert.Equal(1, NDB(2)) : Assert.Equal(3, WDB(2, 1))
                     Assert.Equal("Cu", Sy(26))
                     Assert.Equal(2, NAtomBlink)
                     ' Opening a structure puts its file name into the main window's title.
                     Assert.Contains("roundtrip.dmx", F.Text)
                 End Sub)
    End Sub

    <Fact>
    Sub OlderDmxLayoutWithDecimalCommasIsReadThroughFallback()
        ' An older .dmx layout with decimal commas: an atom count of 2 and a header, then a block
        ' of 15 lines for each atom, then 20 pairs and 13 pairs of lines.
        Dim L As New List(Of String) From {"2", "50,5", "295", "295", "295", "0,13", "13", ""}
        L.AddRange({"0,75", "0", "0", "0", "0", "1", "1", "0", "0", "2", "2", "O", "140", "18", ""})
        L.AddRange({"-0,75", "0", "0", "0", "0", "1", "1", "0", "0", "1", "2", "O", "140", "18", ""})
        For i = 1 To 20 : L.Add("16711935") : L.Add("140") : Next
        For i = 1 To 13 : L.Add("255") : L.Add("150") : Next
        File.WriteAllLines(Temp("old.dmx"), L)
        NaJanela(Sub()
                     F.OpenFileDialog1.FileName = Temp("old.dmx")
                     F.AbrirEstrutura()
                     Assert.Equal(2, NAtom)
                     ' The "0,75" on atom 1's first line comes back as 0.75 and the header's
                     ' "0,13" as AtSizMult 0.13, so the comma is read as a decimal separator
                     ' rather than cutting the number short.
                     Assert.Equal(0.75!, CType(Campo("xc"), Single())(1))
                     Assert.Equal(0.13!, AtSizMult)
                     Assert.Equal("O", Sy(2))
                     Assert.Equal(2, WSB(1, 1))
                 End Sub)
    End Sub

    ''' <summary>
    ''' Ethylene in MMX columns: title with NAtom in 61-65, the chain 1-2, four attached hydrogens,
    ''' then two atoms a line (x, y, z, type, bond field; 201 is a double bond to atom 2).
    ''' </summary>
    Private Function Etileno(ByVal Cabeca As String) As String()
        ' The title is padded to 60 columns so that the count 6 falls in columns 61-65; the 70
        ' spaces become fourteen five-column "    0" fields, because 70 / 5 = 14.
        Return {Cabeca.PadRight(60) & "    6", "", "    1                        4",
                "    1    2" & New String(" "c, 70).Replace("     ", "    0"),
                "    1    3    1    4    2    5    2    6",
                "    0.6700    0.0000    0.0000    2  201   -0.6700    0.0000    0.0000    2    0",
                "    1.2400    0.9200    0.0000    5    0    1.2400   -0.9200    0.0000    5    0",
                "   -1.2400    0.9200    0.0000    5    0   -1.2400   -0.9200    0.0000    5    0"}
    End Function

    <Fact>
    Sub MmxFileGivesAtomsSymbolsBondsAndDihedrals()
        File.WriteAllLines(Temp("etileno.mmx"), Etileno("Ethylene"))
        NaJanela(Sub()
                     F.OpenFileDialog1.FileName = Temp("etileno.mmx")
                     F.AbrirEstrutura()
                     Assert.Equal(6, NAtom)
                     ' Index 0 of Sy is left Nothing because atoms are numbered from 1; type 2
                     ' gives C and type 5 gives H.
                     Assert.Equal({Nothing, "C", "C", "H", "H", "H", "H"}, Sy)
                     ' The 201 field on atom 1 shows up as one entry in NDB pointing to atom 2,
                     ' beside two entries in NSB; the hydrogen atom 3 has one NSB entry and no NDB
                     ' entry.
                     Assert.Equal(1, NDB(1)) : Assert.Equal(2, WDB(1, 1)) : Assert.Equal(2, NSB(1))
                     Assert.Equal(1, NSB(3)) : Assert.Equal(0, NDB(3))
                     ' Ethylene has 2 × 2 = 4 H-C-C-H chains, and the same count of 4 appears both
                     ' in ntda and in the rows of Form2's second table.
                     Assert.Equal(4, CInt(Campo("ntda")))
                     Assert.Equal(4, Global.WindowsApplication1.My.MyProject.Forms.Form2.DataGridView2.Rows.Count)
                     ' The double bond lies level on screen; its two lines are drawn above and below the middle.
                     Dim xd = CType(Campo("xd"), Single()), yd = CType(Campo("yd"), Single())
                     ' xm is the horizontal middle of the C-C bond; the pixels DistSepDupla above
                     ' and below it must both differ from the background.
                     Dim Fundo = F.PictureBox1.BackColor.ToArgb(), xm = CInt((xd(1) + xd(2)) / 2)
                     Assert.NotEqual(Fundo, MainBitmap.GetPixel(xm, CInt(yd(1)) - DistSepDupla).ToArgb())
                     Assert.NotEqual(Fundo, MainBitmap.GetPixel(xm, CInt(yd(1)) + DistSepDupla).ToArgb())
                 End Sub)
    End Sub

    <Fact>
    Sub FileOfTwoMmxStructuresIsRefusedAndStructureStays()
        ' Two copies of the ethylene text, differing only in the number after "MMX #", make up one
        ' file holding two structures.
        Dim L As New List(Of String)(Etileno("MMX #    1 Ethylene"))
        L.AddRange(Etileno("MMX #    2 Ethylene"))
        File.WriteAllLines(Temp("dois.mmx"), L)
        NaJanela(Sub()
                     Reiniciar()
                     Dim Mensagem As String = Nothing
                     ' The refusal shows a modal box that would block AbrirEstrutura; this timer
                     ' ticks inside that box's message loop on the same thread, records the box's
                     ' title and closes it.
                     Dim Fechar As New Timer With {.Interval = 200, .Enabled = True}
                     AddHandler Fechar.Tick, Sub()
                                                 For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                     If Janela.Modal Then Mensagem = Janela.Text : Janela.Close()
                                                 Next
                                             End Sub
                     F.OpenFileDialog1.FileName = Temp("dois.mmx")
                     F.AbrirEstrutura()
                     Fechar.Dispose()
                     Assert.Equal("Multiple Structures File", Mensagem)
                     ' The refusal leaves in place the 47-atom structure that Reiniciar loaded.
                     Assert.Equal(47, NAtom)
                     Assert.Equal("Cu", Sy(26))
                 End Sub)
    End Sub

    <Fact>
    Sub CurrentOrientationIsSavedWithTurnedCoordinates()
        NaJanela(Sub()
                     Reiniciar()
                     ' One press of ToolStripButton6 turns the view, so screen and stored
                     ' coordinates no longer agree.
                     Premir(F.ToolStripButton6)
                     Dim xd = CType(Campo("xd"), Single()), MultXYZ = CSng(Campo("MultXYZ"))
                     ' The expected saved x of atom 7 is its screen x less the display offset
                     ' DispAdd(1), divided by the scale MultXYZ; this undoes the screen mapping
                     ' but keeps the turn.
                     Dim Esperado = (xd(7) - CType(Campo("DispAdd"), Single())(1)) / MultXYZ
                     ' This check shows that the turn really moved atom 7, so the final equality
                     ' cannot be met by the unturned value.
                     Assert.NotEqual(CType(Campo("xc"), Single())(7), Esperado, 3)
                     F.SaveFileDialog1.FileName = Temp("girado.dmx")
                     F.SaveCurrentStructW()
                     F.OpenFileDialog1.FileName = Temp("girado.dmx")
                     F.AbrirEstrutura()
                     Assert.Equal(Esperado, CType(Campo("xc"), Single())(7), 4)
                     Assert.Equal(47, NAtom)
                 End Sub)
    End Sub

    <Fact>
    Sub SaveAsTextWritesAssignmentLines()
        NaJanela(Sub()
                     Reiniciar()
                     F.SaveFileDialog1.FileName = Temp("estrutura.txt")
                     ' SaveStructCEI writes through the FileSystemObject class and its TextStream;
                     ' opening the file exclusively afterwards only succeeds if TextStream.Close
                     ' released it.
                     F.SaveStructCEI()
                 End Sub)
        Dim Linhas = File.ReadAllLines(Temp("estrutura.txt"))
        Assert.Equal("NAtom = 47", Linhas(0))
        Assert.Contains("Sy(1) = ""C""", Linhas)
        ' The file has exactly one xc assignment for each of the 47 atoms.
        Assert.Equal(47, Linhas.Count(Function(l) l.StartsWith("xc(")))
        ' The file is closed: nothing holds it open.
        Using New FileStream(Temp("estrutura.txt"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        End Using
    End Sub

End Class
