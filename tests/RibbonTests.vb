''' <summary>
''' Drives the add-in through its ribbon buttons on presentations built on disk and checks the
''' dialogs it shows, the tags it rewrites and the report file it writes. StartOnCourse creates the
''' files some tags name, then loads the add-in on a presentation with links at presentation and
''' slide level. Each test clicks through Click, answering each dialog in turn, and reads tags back
''' with TagValue from the loaded objects, since tag changes are kept in memory only.
''' </summary>
Public Class RibbonTests
    ''' <summary>
    ''' xUnit makes a new instance per test, so each test has its own folder.
    ''' </summary>
    Private ReadOnly folder As String = NewFolder()

    ''' <summary>
    ''' Engage tabs at presentation level: one relative whose file exists, one absolute that exists;
    ''' on slides: a relative quiz that exists, a relative Quiz(v2) that is missing, an absolute Engage
    ''' link that exists. Three are not linked; the two relative ones that exist can be rewritten.
    ''' </summary>
    Private Function StartOnCourse() As ArticulateBeacon.ThisAddIn
        ' missing.aqp is not created, so the one link naming it has no file at its path.
        For Each name In {"tabs.intr", "linked.aqp", "quiz.quiz", "engage.intr"}
            File.WriteAllText(Path.Combine(folder, name), "")
        Next
        ' Absolute links are built from folder with a backslash, the same form the rewrite asserts
        ' expect.
        Return LoadAddIn(MakePresentation(folder,
            {"ENGAGE_TAB_COUNT=2", "ENGAGE_INTERACTION_FILENAME_1=tabs.intr", "ENGAGE_INTERACTION_FILENAME_2=" & folder & "\linked.aqp"},
            {"QUIZMAKER_QUIZ_FILENAME=quiz.quiz"},
            {"AQP_URL=missing.aqp", "ENGAGE_INTERACTION_FILENAME=" & folder & "\engage.intr"}))
    End Function

    <Fact>
    Public Sub AboutOpensTheAboutFormWithTitleAndVersion()
        Dim shown = Click(StartOnCourse(), "About", "OK")
        ' The About form has no msgbox_text field, so its caption is followed by its labels:
        ' title, then version.
        Assert.Equal({"About ArticulateBeacon" & vbLf & "ArticulateBeacon" & vbLf & "Version 1.0.0.0"}, shown)
    End Sub

    <Fact>
    Public Sub DonateWithNoBrowserShowsTheDonationAddress()
        Dim addIn = StartOnCourse()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        ' An empty new folder as PATH leaves no program findable by name; Finally restores it for
        ' later tests in this process.
        Environment.SetEnvironmentVariable("PATH", NewFolder())
        Try
            Dim shown = Click(addIn, "Donate", "OK")
            Assert.Single(shown)
            Assert.StartsWith("Security Warning" & vbLf, shown(0))
            Assert.Contains("http://www.builtbyburton.com/?p=602", shown(0))
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub

    <Fact>
    Public Sub CheckLinksAnsweredNoCountsUnlinkedAndChangesNothing()
        Dim addIn = StartOnCourse()
        Dim shown = Click(addIn, "Check Links", "No")
        Assert.Single(shown)
        ' Three are unlinked: tabs.intr, quiz.quiz and missing.aqp; answering No leaves the
        ' relative tags as they were.
        Assert.StartsWith("Auto Link Confirm" & vbLf & "There are 3 Engage and/or Quizmaker project files not linked", shown(0))
        Assert.Equal("tabs.intr", TagValue(addIn.Application.ActivePresentation.Tags, "ENGAGE_INTERACTION_FILENAME_1"))
        Assert.Equal("quiz.quiz", TagValue(addIn.Application.ActivePresentation.Slides(1).Tags, "QUIZMAKER_QUIZ_FILENAME"))
    End Sub

    <Fact>
    Public Sub CheckLinksAnsweredYesRunsAutoLink()
        Dim addIn = StartOnCourse()
        Dim shown = Click(addIn, "Check Links", "Yes", "OK")
        Assert.Equal(2, shown.Count)
        ' Only two of the three can be rewritten, since missing.aqp has no file; vbNewLine ends
        ' the message with CR LF.
        Assert.EndsWith("2 out of 3 project file links have been updated." & vbNewLine, shown(1))
        Assert.Equal(folder & "\tabs.intr", TagValue(addIn.Application.ActivePresentation.Tags, "ENGAGE_INTERACTION_FILENAME_1"))
    End Sub

    <Fact>
    Public Sub AutoLinkRewritesRelativeLinksWhoseFileExists()
        Dim addIn = StartOnCourse()
        Dim presentation = addIn.Application.ActivePresentation
        Dim shown = Click(addIn, "Auto Link", "OK")
        Assert.Single(shown)
        Assert.EndsWith("2 out of 3 project file links have been updated." & vbNewLine, shown(0))
        Assert.Equal(folder & "\tabs.intr", TagValue(presentation.Tags, "ENGAGE_INTERACTION_FILENAME_1"))
        Assert.Equal(folder & "\linked.aqp", TagValue(presentation.Tags, "ENGAGE_INTERACTION_FILENAME_2"))
        Assert.Equal(folder & "\quiz.quiz", TagValue(presentation.Slides(1).Tags, "QUIZMAKER_QUIZ_FILENAME"))
        ' An unlinked tag whose file is missing keeps its relative value.
        Assert.Equal("missing.aqp", TagValue(presentation.Slides(2).Tags, "AQP_URL"))
        ' The links are all absolute now, and the missing file's is still reported.
        Assert.StartsWith("Auto Link Confirm" & vbLf & "There is 1 Engage or Quizmaker project file not linked", Click(addIn, "Check Links", "No")(0))
    End Sub

    <Fact>
    Public Sub GenerateReportWritesALinePerLinkBesideThePresentation()
        Dim shown = Click(StartOnCourse(), "Generate Report", "No")
        ' The report is named after the presentation and written beside it; answering No declines
        ' opening it.
        Dim report = Path.Combine(folder, "Course.pptx - Project Report.txt")
        Assert.Single(shown)
        Assert.StartsWith("Confirm Open" & vbLf & "Report has been generated and saved to:", shown(0))
        Assert.Equal({"Tab - Engage (NOT LINKED): tabs.intr",
                      "Tab - Quiz v2: " & folder & "\linked.aqp",
                      "Slide 1 - Quiz (NOT LINKED): quiz.quiz",
                      "Slide 2 - Quiz(v2) (NOT LINKED - No such file at this path): missing.aqp",
                      "Slide 2 - Engage: " & folder & "\engage.intr"}, File.ReadAllLines(report))
    End Sub

    <Fact>
    Public Sub APresentationWithoutLinksSaysSoAndWritesNoReport()
        Dim addIn = LoadAddIn(MakePresentation(folder, {"OTHER=1"}, {"NOTE=x"}))
        Dim shown = Click(addIn, "Generate Report", "OK")
        Assert.Equal({"Project Beacon Message" & vbLf & "There is no Articulate related data for this file!"}, shown)
        ' This folder holds no report, so an empty *.txt search shows none was written.
        Assert.Empty(Directory.GetFiles(folder, "*.txt"))
    End Sub
End Class
