' Stand-in for the Windows scripting runtime's FileSystemObject, which CreateObject finds by its
' full name. Only text files opened for writing or appending, as the add-in uses them.

Namespace Global.Scripting
    Public Class FileSystemObject
        Private Const ForAppending = 8
        Private Const TristateTrue = -1

        ''' <summary>
        ''' Opens a text file to write: iomode 2 writes anew, 8 appends; create makes a missing file;
        ''' format -1 writes Unicode, else the system's default code page.
        ''' </summary>
        Public Function OpenTextFile(ByVal fileName As String, ByVal iomode As Integer, ByVal create As Boolean, Optional ByVal format As Integer = 0) As TextStream
            If Not create AndAlso Not System.IO.File.Exists(fileName) Then
                Throw New System.IO.FileNotFoundException("File not found", fileName)
            End If
            Dim encoding = If(format = TristateTrue, System.Text.Encoding.Unicode, System.Text.Encoding.Default)
            Return New TextStream(New System.IO.StreamWriter(fileName, iomode = ForAppending, encoding))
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
