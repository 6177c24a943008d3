' Stand-in for Scripting.FileSystemObject, the Windows scripting runtime that SaveStructCEI reaches
' through CreateObject and that is not to be had here. CreateObject finds this class by its ProgId.
' It holds only what SaveStructCEI calls: OpenTextFile and the WriteLine and Close of the stream it
' returns.
<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")> _
Public Class FileSystemObject

    ''' <summary>
    ''' IOMode 2 (for writing) overwrites the file and 8 (for appending) adds to it; Create makes a
    ''' missing file, without it a missing file is an error.
    ''' </summary>
    Public Function OpenTextFile(ByVal FileName As String, ByVal IOMode As Integer, ByVal Create As Boolean) As TextStream
        If Not Create And Not System.IO.File.Exists(FileName) Then
            Throw New System.IO.FileNotFoundException("File not found", FileName)
        End If
        Return New TextStream(New System.IO.StreamWriter(FileName, IOMode = 8))
    End Function

End Class

''' <summary>
''' The stream that OpenTextFile returns; Close writes out what is left and releases the file.
''' </summary>
Public Class TextStream
    Private Escritor As System.IO.StreamWriter

    Public Sub New(ByVal Escritor As System.IO.StreamWriter)
        Me.Escritor = Escritor
    End Sub

    Public Sub WriteLine(ByVal Text As String)
        Escritor.WriteLine(Text)
    End Sub

    Public Sub WriteLine()
        Escritor.WriteLine()
    End Sub

    Public Sub Close()
        Escritor.Close()
    End Sub

End Class
