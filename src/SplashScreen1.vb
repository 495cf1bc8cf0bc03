''' <summary>
''' The add-in's About form: the title and version of the add-in's own assembly, and a button
''' that closes it.
''' </summary>
Public Class SplashScreen1
    Inherits Form

    Public Sub New()
        Dim info As New ApplicationServices.AssemblyInfo(GetType(SplashScreen1).Assembly)
        Dim title As New Label With {.Text = info.Title, .AutoSize = True, .Location = New Point(20, 20),
            .Font = New Font(Font.FontFamily, 14, FontStyle.Bold)}
        Dim version As New Label With {.Text = "Version " & info.Version.ToString(), .AutoSize = True, .Location = New Point(22, 60)}
        Dim close As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(200, 100)}
        Controls.AddRange({title, version, close})
        AcceptButton = close
        Text = "About " & info.Title
        ClientSize = New Size(290, 140)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
    End Sub
End Class
