' Stand-in for Office's add-in runtime (the ribbon types that PowerPoint hosts) and its
' RibbonControlSize enum. It only holds what the ribbon sets; the host program shows it, and
' raises Load and Click through PerformLoad and PerformClick.

Namespace Global.Microsoft.Office.Core
    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum
End Namespace

Namespace Global.Microsoft.Office.Tools.Ribbon
    Public Enum RibbonControlIdType
        Custom
        Office
    End Enum

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>What the ribbon, its tabs and its groups share: a name, a label and layout calls.</summary>
    Public Class RibbonComponent
        Inherits System.ComponentModel.Component

        Public Property Name As String
        Public Property Label As String

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(ByVal performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class OfficeRibbon
        Inherits RibbonComponent

        Public Event Load(ByVal sender As Object, ByVal e As RibbonUIEventArgs)
        Public Property RibbonType As String
        Public ReadOnly Property Tabs As New List(Of RibbonTab)

        ''' <summary>Called by the host when it has loaded the ribbon.</summary>
        Public Sub PerformLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs)
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent

        Public ReadOnly Property ControlId As New RibbonControlId
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent

        Public ReadOnly Property Items As New List(Of RibbonButton)
    End Class

    Public Class RibbonButton
        Inherits RibbonComponent

        Public Event Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs)
        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize
        Public Property Image As System.Drawing.Image
        Public Property ScreenTip As String
        Public Property ShowImage As Boolean
        Public Property SuperTip As String

        ''' <summary>Called by the host when the user clicks the button.</summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs)
        End Sub
    End Class
End Namespace
