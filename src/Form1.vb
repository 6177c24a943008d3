' Declares a Windows Forms window class: its controls are held in WithEvents fields and its
' working state in private form-level fields that every method of this partial class shares across
' calls. The constructor does nothing but call InitializeComponent, and Dispose releases the
' components container before handing off to the base Form. Reference-typed fields stay Nothing
' until something assigns them, and unbounded arrays stay Nothing until ReDim. Numeric fields
' start at zero and Boolean flags at False. The Imports makes Drawing2D types usable here without
' qualification.
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers that carry bounds, such as DispAdd(3), a(3, 3) and PictureBox2(20), run
    ''' before this body, so those arrays already exist when InitializeComponent is called;
    ''' unbounded arrays such as ZO() are still Nothing at this point.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the
        ' Form's own cleanup is never skipped.
        Try
            ' disposing is False when the call comes from finalization, where other managed
            ' objects must not be touched. The IsNot Nothing test covers a form whose container
            ' was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposes its own window handle and child controls, so this call has to
            ' happen on both the True and the False path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls with Handles clauses.
    ''' Assigning a new object to such a field moves those handlers to the new object, and setting
    ''' it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents OpenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The file dialogs are plain components; they show nothing until ShowDialog is called on them.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents DisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BondsOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAtomsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumbersAndBondsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolsAndBondsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowAtomNumbersInAdditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChooseIndividualAtomsToBeMarkedBlinkingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can read and write these
    ''' form fields and controls without locking, but a long Tick handler blocks the window.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Private rather than Friend, so only code inside Form1 can reach this text box, unlike most
    ''' of the controls declared here.
    ''' </summary>
    Private WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Label20 As System.Windows.Forms.Label
    Private WithEvents Label19 As System.Windows.Forms.Label
    Private WithEvents Label18 As System.Windows.Forms.Label
    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents Label15 As System.Windows.Forms.Label
    Private WithEvents Label14 As System.Windows.Forms.Label
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents Label25 As System.Windows.Forms.Label
    Private WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents Label23 As System.Windows.Forms.Label
    Private WithEvents Label22 As System.Windows.Forms.Label
    Private WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SolidColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyHighResolution300DpiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SavePictureAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveHighResolutionPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' This field is typed as ToolStripSplitButton even though its name says combo box, so code
    ''' using it has the split-button members and not Items or SelectedIndex.
    ''' </summary>
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents IncreaseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecreaseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultValue10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TypeAValueBetween3And50ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton18 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton22 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' This field is also typed as ToolStripSplitButton despite its name.
    ''' </summary>
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents IncreaseAtomSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecreaseAtomSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultValue13ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TypeAValueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton23 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton24 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This field is typed as ToolStripLabel despite its name, so it raises Click but cannot be
    ''' checked like a button.
    ''' </summary>
    Friend WithEvents ToolStripButton25 As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' This field is typed as ToolStripComboBox despite its name, so it offers Items and
    ''' SelectedIndex rather than button behaviour.
    ''' </summary>
    Friend WithEvents ToolStripButton26 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ShowDihedralAnglesAndSubstituentsTablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The grid's four text-box columns are declared as separate fields just below, so code can
    ''' refer to a column without looking it up by index.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColorizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton27 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' From here on, Dim at class level declares Private fields. Each one is shared by every method
    ''' of Form1 and lives as long as the form does.
    ''' </summary>
    Dim Numero As Integer
    Dim NCount As Integer
    Dim NExternal As Integer
    Dim SRot As Integer
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until a ReDim gives it a size. Reading an
    ''' element before that throws NullReferenceException.
    ''' </summary>
    Dim ZO() As Short
    Dim BM(,) As Boolean ' Boolean array, for showing only the bonds
    ''' <summary>
    ''' Short fields range from -32768 to 32767, so any count or index stored in them must stay
    ''' within that range.
    ''' </summary>
    Dim IndTim As Short
    Dim Rando As Boolean
    Dim Randotemp As Boolean
    Dim SelAngle() As Short
    Dim DhA() As Double
    Dim NSubst() As Short
    ''' <summary>
    ''' A two-dimensional Short array declared without bounds; both dimensions are fixed by a ReDim,
    ''' and ReDim Preserve can only change the last one.
    ''' </summary>
    Dim QSubst(,) As Short
    Dim ntda As Short
    Dim DS(,) As Short
    Dim FileRead As Boolean
    Dim DispN As Boolean
    Dim StN As Short
    ''' <summary>
    ''' These Double extents start at 0 and keep whatever values were last assigned, so they carry
    ''' over between uses unless they are reset.
    ''' </summary>
    Dim difmaxZ As Double
    Dim difmaxX As Double
    Dim ymax As Double
    Dim xmax As Double
    Dim zmax As Double
    Dim difmaxY As Double
    Dim maxL As Double
    Dim ymin As Double
    Dim xmin As Double
    Dim zmin As Double
    ''' <summary>
    ''' These Integer arrays are also unsized until a ReDim gives them bounds.
    ''' </summary>
    Dim Typ1() As Integer
    Dim Typ2() As Integer
    Dim axb() As Short
    Dim nxb() As Short
    Dim FiTyp As String
    Dim Lig1() As Short
    Dim Lig2() As Short
    Dim ncp(,) As Short
    Dim nvcp() As Short
    Dim NLC As Short
    Dim NSC As Short
    Dim LWidth As Short
    Dim LWidthtemp As Short
    Dim DrawAtoms As Boolean
    Dim Symb As Boolean
    Dim Stereo As Boolean
    Dim Delay As Short
    Dim TempStereo As Boolean
    Dim CloseUp As Single
    Dim Girando As Boolean
    Dim MultXYZ As Single
    Dim LigNumb As Boolean
    Dim LigSymb As Boolean
    Dim CrossHair As Boolean
    ''' <summary>
    ''' A VB bound of 3 gives four elements, indices 0 through 3, all 0 at construction.
    ''' </summary>
    Dim DispAdd(3) As Single
    Dim DispMult As Single
    ''' <summary>
    ''' The twelve Single arrays from here to zd2 are all unsized until ReDim. Code that walks
    ''' several of them with one index relies on them having been sized to the same length.
    ''' </summary>
    Dim xc() As Single
    Dim yc() As Single
    Dim zc() As Single
    Dim xd() As Single
    Dim yd() As Single
    Dim zd() As Single
    Dim xds() As Single
    Dim yds() As Single
    Dim zds() As Single
    Dim xd2() As Single
    Dim yd2() As Single
    Dim zd2() As Single
    Dim ErrRead As Boolean
    ''' <summary>
    ''' These scalar Singles start at 0 and hold intermediate values between statements and calls,
    ''' so a method that reads one sees whatever the last writer left there.
    ''' </summary>
    Dim d2 As Single
    Dim d1 As Single
    Dim d3 As Single
    Dim x2 As Single
    Dim x1 As Single
    Dim x3 As Single
    Dim y2 As Single
    Dim y1 As Single
    Dim y3 As Single
    Dim z2 As Single
    Dim z1 As Single
    Dim z3 As Single
    Dim b2 As Single
    Dim b1 As Single
    Dim b3 As Single
    ''' <summary>
    ''' Allocated at construction as a 4 by 4 array, indices 0 to 3 in each dimension, 16 zeros in
    ''' all.
    ''' </summary>
    Dim a(3, 3) As Single ' 0,1 vector 1-2; 0,2 vector 2-3; 1,0 plane1-3 vector norm.; 1,1 plane 1-2 vect. norm; 1,2 plane 2-3 vector norm
    Dim yR1 As Single
    Dim xR1 As Single
    Dim zR1 As Single
    Dim yR2 As Single
    Dim xR2 As Single
    Dim zR2 As Single
    Dim ContaImagem As Short
    Dim Sombrear As Boolean
    Dim Sombrear2 As Boolean
    Dim SolidColor As Boolean
    Dim PrimeiraLeitura As Boolean
    Dim CopiandoHR As Boolean
    ''' <summary>
    ''' Twenty-one slots, indices 0 to 20, each Nothing until a PictureBox is assigned. It is not
    ''' WithEvents, so handlers for these boxes cannot use Handles clauses; AddHandler is needed
    ''' instead.
    ''' </summary>
    Public PictureBox2(20) As PictureBox
    Dim AntigaPicture As Boolean
    Dim ShowAt As Boolean
    Dim Abrindo As Boolean
    ''' <summary>
    ''' Integer fields like this begin at 0, so a value read before any assignment is 0.
    ''' </summary>
    Dim WheelZoomFac As Integer
    Dim FromDmx As Boolean
    Dim Xinic As Integer
    Dim Yinic As Integer
    Dim ShowXYZ As Boolean
End Class
