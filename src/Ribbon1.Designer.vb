<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.OfficeRibbon

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ribbon1))
        Me.Tab2 = New Microsoft.Office.Tools.Ribbon.RibbonTab
        Me.Group1 = New Microsoft.Office.Tools.Ribbon.RibbonGroup
        Me.checkLinks = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.autoLink = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.genReport = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.About = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Donate = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.Tab2.SuspendLayout()
        Me.Group1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab2
        '
        Me.Tab2.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab2.Groups.Add(Me.Group1)
        Me.Tab2.Label = "TabAddIns"
        Me.Tab2.Name = "Tab2"
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.checkLinks)
        Me.Group1.Items.Add(Me.autoLink)
        Me.Group1.Items.Add(Me.genReport)
        Me.Group1.Items.Add(Me.Donate)
        Me.Group1.Items.Add(Me.About)
        Me.Group1.Label = "Built-By-Zaldatro"
        Me.Group1.Name = "Group1"
        '
        'checkLinks
        '
        Me.checkLinks.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.checkLinks.Image = CType(resources.GetObject("checkLinks.Image"), System.Drawing.Image)
        Me.checkLinks.Label = "Check Links"
        Me.checkLinks.Name = "checkLinks"
        Me.checkLinks.ScreenTip = "Check Links"
        Me.checkLinks.ShowImage = True
        Me.checkLinks.SuperTip = "Scan this PowerPoint file for invalid Engage and Quizmaker paths."
        '
        'autoLink
        '
        Me.autoLink.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.autoLink.Image = CType(resources.GetObject("autoLink.Image"), System.Drawing.Image)
        Me.autoLink.Label = "Auto Link"
        Me.autoLink.Name = "autoLink"
        Me.autoLink.ScreenTip = "Auto Link"
        Me.autoLink.ShowImage = True
        Me.autoLink.SuperTip = "Attempt to automatically link Engage interactions and Quizmaker quizzes to this p" & _
            "roject."
        '
        'genReport
        '
        Me.genReport.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.genReport.Image = CType(resources.GetObject("genReport.Image"), System.Drawing.Image)
        Me.genReport.Label = "Generate Report"
        Me.genReport.Name = "genReport"
        Me.genReport.ScreenTip = "Generate Report"
        Me.genReport.ShowImage = True
        Me.genReport.SuperTip = "Generate a directory path report for all Articulate Engage interactions and Quizm" & _
            "aker quizzes for this project."
        '
        'About
        '
        Me.About.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.About.Image = CType(resources.GetObject("About.Image"), System.Drawing.Image)
        Me.About.Label = "About"
        Me.About.Name = "About"
        Me.About.ShowImage = True
        '
        'Donate
        '
        Me.Donate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Donate.Image = CType(resources.GetObject("Donate.Image"), System.Drawing.Image)
        Me.Donate.Label = "Donate"
        Me.Donate.Name = "Donate"
        Me.Donate.ScreenTip = "Donate"
        Me.Donate.ShowImage = True
        Me.Donate.SuperTip = "Help support this PowerPoint Add-in and make a dontion on the Built-By-Zaldatro Webs" & _
            "ite. Thank You!"
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.PowerPoint.Presentation"
        Me.Tabs.Add(Me.Tab2)
        Me.Tab2.ResumeLayout(False)
        Me.Tab2.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tab2 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Private WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents genReport As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents autoLink As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents About As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents checkLinks As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Donate As Microsoft.Office.Tools.Ribbon.RibbonButton

End Class
