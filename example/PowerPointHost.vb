''' <summary>
''' Plays PowerPoint's part for the add-in: opens the presentation given on the command line,
''' loads the add-in and shows its ribbon in a window, where a click on a button raises its Click.
''' </summary>
Public Module PowerPointHost
    ''' <summary>Makes the presentation active, loads the add-in and raises its ribbon's Load.</summary>
    Public Function LoadAddIn(ByVal fileName As String) As ArticulateBeacon.ThisAddIn
        Dim powerPoint As New Microsoft.Office.Interop.PowerPoint.Application With {
            .ActivePresentation = New Microsoft.Office.Interop.PowerPoint.Presentation(fileName)}
        Dim addIn As New ArticulateBeacon.ThisAddIn(powerPoint)
        addIn.Ribbon.PerformLoad()
        Return addIn
    End Function

    Public Sub Main(ByVal args As String())
        If args.Length <> 1 Then
            Console.Error.WriteLine("usage: Example.exe PRESENTATION.pptx")
            Environment.Exit(2)
        End If
        Dim addIn = LoadAddIn(args(0))
        Dim window As New Form With {.Text = addIn.Application.ActivePresentation.Name & " - PowerPoint"}
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        For Each ribbonTab In addIn.Ribbon.Tabs
            Dim page As New TabPage(ribbonTab.Label)
            For Each ribbonGroup In ribbonTab.Groups
                Dim box As New GroupBox With {.Text = ribbonGroup.Label, .Dock = DockStyle.Fill}
                Dim row As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
                For Each item In ribbonGroup.Items
                    Dim button As New Button With {.Text = item.Label, .Image = item.Image, .Size = New Size(90, 70),
                        .TextImageRelation = TextImageRelation.ImageAboveText}
                    AddHandler button.Click, Sub() item.PerformClick()
                    row.Controls.Add(button)
                Next
                box.Controls.Add(row)
                page.Controls.Add(box)
            Next
            tabs.TabPages.Add(page)
        Next
        window.ClientSize = New Size(500, 150)
        window.Controls.Add(tabs)
        Application.Run(window)
    End Sub
End Module
