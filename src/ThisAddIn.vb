''' <summary>
''' The add-in's start, the class that PowerPoint loads: it keeps PowerPoint's Application for the
''' ribbon and creates the ribbon for PowerPoint to show.
''' </summary>
Public Class ThisAddIn
    Public ReadOnly Property Application As Microsoft.Office.Interop.PowerPoint.Application
    Public ReadOnly Property Ribbon As Ribbon1

    Public Sub New(ByVal application As Microsoft.Office.Interop.PowerPoint.Application)
        Me.Application = application
        Globals.ThisAddIn = Me
        Ribbon = New Ribbon1
    End Sub
End Class

''' <summary>The loaded add-in, as the ribbon reaches it.</summary>
Friend NotInheritable Class Globals
    Friend Shared ThisAddIn As ThisAddIn
End Class
