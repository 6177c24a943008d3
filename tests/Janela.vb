Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's default form instances belong to the thread that makes them, so every test runs
''' its steps on one thread of its own, where Form1 is shown once and loads the built-in structure.
''' </summary>
Module Janela
    Private ReadOnly Fila As New BlockingCollection(Of Action)
    Private Fio As Thread

    Sub NaJanela(ByVal Passo As Action)
        If Fio Is Nothing Then
            Fio = New Thread(Sub()
                                 For Each a In Fila.GetConsumingEnumerable()
                                     a()
                                 Next
                             End Sub)
            Fio.IsBackground = True
            Fio.SetApartmentState(ApartmentState.STA)
            Fio.Start()
        End If
        Dim Erro As Exception = Nothing
        Dim Feito As New ManualResetEventSlim()
        Fila.Add(Sub()
                     Try
                         If Not F.Visible Then F.Show()
                         Passo()
                     Catch ex As Exception
                         Erro = ex
                     End Try
                     Feito.Set()
                 End Sub)
        ' A step that never ends (a hang) fails the test instead of holding the whole run.
        Assert.True(Feito.Wait(TimeSpan.FromMinutes(2)), "the step did not end")
        If Erro IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Erro).Throw()
    End Sub

    ReadOnly Property F As WindowsApplication1.Form1
        Get
            Return WindowsApplication1.My.MyProject.Forms.Form1
        End Get
    End Property

    ''' <summary>A private field of Form1, such as xd or LWidth.</summary>
    Function Campo(ByVal Nome As String) As Object
        Return GetType(WindowsApplication1.Form1).GetField(Nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)
    End Function
End Module

Module Ajudas
    Sub Definir(ByVal Nome As String, ByVal Valor As Object)
        GetType(WindowsApplication1.Form1).GetField(Nome, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(F, Valor)
    End Sub

    ''' <summary>Loads the built-in structure again, as the start does.</summary>
    Sub Reiniciar()
        Definir("FromDmx", True)
        F.CarregarEstruturaInicialGoyaComCores()
        F.PrepDispStrucAntiga()
        F.DihAngleMud()
        F.DesenhaAtSombrBase()
        F.DisplayStructure()
    End Sub

    Function Temp(ByVal Nome As String) As String
        Return System.IO.Path.Combine(System.IO.Path.GetTempPath(), Nome)
    End Function
End Module

Module Botoes
    ''' <summary>Raises an event of a control as Windows Forms does, through its protected On... method.</summary>
    Sub Disparar(ByVal Alvo As Object, ByVal Metodo As String, ByVal Args As EventArgs)
        Alvo.GetType().GetMethod(Metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Alvo, {Args})
    End Sub

    ''' <summary>Presses and lets go a tool bar button, as a mouse does.</summary>
    Sub Premir(ByVal Botao As ToolStripItem, Optional ByVal Qual As MouseButtons = MouseButtons.Left)
        Dim Args As New MouseEventArgs(Qual, 1, 0, 0, 0)
        Disparar(Botao, "OnMouseDown", Args)
        Disparar(Botao, "OnMouseUp", Args)
    End Sub

    ''' <summary>A fingerprint of the drawn picture.</summary>
    Function Retrato() As Long
        Retrato = 17
        For x = 0 To WindowsApplication1.MainBitmap.Width - 1 Step 3
            For y = 0 To WindowsApplication1.MainBitmap.Height - 1 Step 3
                Retrato = (Retrato * 31 + WindowsApplication1.MainBitmap.GetPixel(x, y).ToArgb()) Mod 1000000007
            Next
        Next
    End Function
End Module
