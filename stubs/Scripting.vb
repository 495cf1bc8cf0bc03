' Stand-in for the Windows scripting runtime's FileSystemObject, which CreateObject finds by its
' full name. Only text files opened for writing or appending, as the add-in uses them.

Namespace Global.Scripting
    Public Class FileSystemObject
        Private Const ForAppending = 8

        ''' <summary>Opens a text file to write: iomode 2 writes anew, 8 appends; create makes a missing file.</summary>
        Public Function OpenTextFile(ByVal fileName As String, ByVal iomode As Integer, ByVal create As Boolean) As TextStream
            If Not create AndAlso Not System.IO.File.Exists(fileName) Then
                Throw New System.IO.FileNotFoundException("File not found", fileName)
            End If
            Return New TextStream(New System.IO.StreamWriter(fileName, iomode = ForAppending))
        End Function
    End Class

    Public Class TextStream
        Private ReadOnly writer As System.IO.StreamWriter

        Friend Sub New(ByVal writer As System.IO.StreamWriter)
            Me.writer = writer
        End Sub

        Public Sub Write(ByVal text As String)
            writer.Write(text)
        End Sub

        Public Sub Close()
            writer.Close()
        End Sub
    End Class
End Namespace
