Public Class Form3

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        ColorDialog1.Color = ColorTranslator.FromOle(ColNE(ListBox1.SelectedIndex + 1))
        ' A cancelled colour dialog changes nothing.
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            MudarCor(ListBox1.SelectedIndex + 1, ColorTranslator.ToOle(ColorDialog1.Color))
        End If
    End Sub

    ''' <summary>
    ''' Stores the colour of element Elemento (1 carbon to 13 other, the order of ColNE) in ColNE and
    ''' in its named value, then Form1 rebuilds its drawing tools and redraws.
    ''' </summary>
    Sub MudarCor(ByVal Elemento As Integer, ByVal Cor As Integer)
        ColNE(Elemento) = Cor
        Select Case Elemento
            Case 1 : ColCarbon = Cor
            Case 2 : ColHydrogen = Cor : MudouCorH = True
            Case 3 : ColOxygen = Cor
            Case 4 : ColElecPair = Cor
            Case 5 : ColNitrogen = Cor
            Case 6 : ColSulfur = Cor
            Case 7 : ColFluorine = Cor
            Case 8 : ColChlorine = Cor
            Case 9 : ColBromine = Cor
            Case 10 : ColIodine = Cor
            Case 11 : ColPhosphorus = Cor
            Case 12 : ColCopper = Cor
            Case 13 : ColOther = Cor
        End Select
        Form1.DesenhaAtSombrBase()
        Form1.DisplayStructure()
    End Sub

End Class
