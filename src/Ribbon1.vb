Imports office = Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports System.Windows.Forms

''' <summary>
''' Ribbon for the add-in. Each button maps to one mode of generate_report, and the fields hold
''' state set by save_report on each call.
''' </summary>
Public Class Ribbon1

    ' Declared Variables
    Dim projectName As String = "" ' Declare Globally
    Dim reportName As String = "" ' Declare globally
    Dim savePath As String = ""
    Dim projectPath As String = ""
    Dim answer As String = ""
    ''' <summary>
    ''' Declared without a type, so ShowDialog is late bound.
    ''' </summary>
    Dim ofrmAbout ' Declare globally
    ''' <summary>
    ''' These match the FileSystemObject iomode values passed to OpenTextFile.
    ''' </summary>
    Const ForReading = 1
    Const ForWriting = 2
    Const ForAppending = 8
    ''' <summary>
    ''' The OpenTextFile format value that writes the file as Unicode.
    ''' </summary>
    Const TristateTrue = -1

    Private Sub Ribbon1_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Scans the presentation tags, then every slide's tags, for linked project files. Each one is
    ''' checked on disk and gets one report line. Action 0 saves the report. Action 1 checks the
    ''' links and offers to auto link. Action 2 rewrites relative links whose file exists as full
    ''' paths and reports how many were updated. Any other value scans but shows nothing unless no
    ''' links are found.
    ''' </summary>
    Function generate_report(ByVal action As Integer)
        ' Variable declorations

        Dim autoUpdate As Boolean = True
        ' Setting autoUpdate to true allows the macro to update TAG data on the fly. i.e. if the user chooses to
        ' update links to fix bad links, this variable needs to be set to true so that the macro can actually save
        ' a new path to the tag. If the macro is only checking for bad links, or generating a report, then we
        ' do not need to make changes to the tag, so false is set below. Since generateReport is also used to check
        ' if there are links to update, then leaving this as false in that scenario is fine becauseWE do not want to
        ' make any changes in a check for bad link situation, we want to just check.

        Dim i As Integer ' Used as index to read tags
        Dim slides As Integer ' Used to hold collection of total slides
        Dim tagCount As Integer ' Used to hold collection of tags
        Dim tagIndex As Integer ' Used as an index for looping through tag collection
        Dim tagName As String = "" ' Used to set to and read tag by giving tag name
        Dim engageTabNumber As Integer = 0
        Dim engageValue As String = ""
        Dim engageExtension As String = ""
        Dim engagePath As String = ""
        Dim engageType As String = "" ' Holds the type of project file an Engage tab links to
        Dim engageCount As Integer = 0 ' Holds what Dialog # of total dialogs inside an Engage project
        Dim reportString As String = "" ' Holds the value of what should be our report string to write out
        Dim engageTagIndex As Integer
        Dim projectExists As Boolean = False
        Dim quizCount As Integer = 0
        ' Variables used for finding section of string
        Dim index As Integer = 0
        ' Reporting Counters
        Dim engagePresent As Boolean = False
        Dim noReport As Boolean = False
        Dim engageNotLinked As Integer = 0
        Dim quizNotLinked As Integer = 0
        Dim linkLabel As String = ""
        Dim pptpath As String = ""

        ' Setting the PowerPoint Application Object
        Dim ppt As Microsoft.Office.Interop.PowerPoint.Application
        ' All tag reads and writes go through the presentation that is active when the scan
        ' starts.
        ppt = Globals.ThisAddIn.Application

        ' Set report string
        Dim reportText As String = "" ' Collects the report lines for every linked project file

        Dim aqpValue(1000) As String ' Holds AQP Value if search returns true for AQP Version
        Dim presentationTagCount As Integer

        ' Core Macro Logic
        ' Order of search will be 1) Engage tags on presentation level, 2) Quizmaker(v2) question tags, 3) Slide level
        ' engage tags.  We first search the presentation tags, for if an Engage interaction is linked to the project
        ' it will be on the presenation level.  We want to account for other versions of a pp, but scanning
        ' the entire presentation for Engage tags first, and then jumping to the individual question tags in 
        ' Quizmaker and AQP.

        ' Set Path for PowerPoint Presentation
        pptpath = ppt.ActivePresentation.Path

        ' Let's check how many total tags there are
        presentationTagCount = ppt.ActivePresentation.Tags.Count

        ' Setup Loop to check every tag in the tab
        For tagIndex = 1 To presentationTagCount

            ' Set tagName variable to store tag name for each iteration of loop
            tagName = ppt.ActivePresentation.Tags.Name(tagIndex)

            ' Find presentation level tags that describe Engage interaction tabs
            Select Case tagName
                ' ENGAGE_TAB_COUNT holds how many numbered filename tags to look for. A count of 2
                ' means the tags ending in _1 and _2 are searched. Each number rescans every
                ' presentation tag, so the work grows with count times tag total.
                Case "ENGAGE_TAB_COUNT"
                    ' Gets the dialog count of this specific interaction
                    engageCount = ppt.ActivePresentation.Tags.Value(tagIndex)

                    ' Setup loop to find each engage tab as "Engage interaction #" 
                    For engageTabNumber = 1 To engageCount

                        ' Setup sub loop to check each tag to match the engageTabNumber 
                        For engageTagIndex = 1 To presentationTagCount

                            ' Set the value of the tagName to the value of engageTagIndex's current index   
                            tagName = ppt.ActivePresentation.Tags.Name(engageTagIndex)

                            ' Find out if the current tag matches our Engage file
                            Select Case tagName
                                ' The suffix comes from the outer loop, so only tags numbered 1 to
                                ' the count are read. Higher numbers are ignored.
                                Case "ENGAGE_INTERACTION_FILENAME_" & engageTabNumber
                                    linkLabel = "Tab"
                                    ' Setting Counters to Defaults
                                    index = 0

                                    ' Setting value to variables based on result of match
                                    engageValue = ppt.ActivePresentation.Tags.Value(engageTagIndex)
                                    ' If string is shorter than 4 we will get errors when doing other Select Case
                                    ' statements
                                    engageExtension = Mid(engageValue, engageValue.Length - 3, engageValue.Length) ' Extract last 4 characters

                                    ' The match is on the exact four characters. Any other ending
                                    ' leaves engageType as it was.
                                    Select Case engageExtension
                                        Case "intr"
                                            engageType = "Engage"
                                        Case "quiz"
                                            engageType = "Quiz"
                                        Case ".aqp"
                                            engageType = "Quiz v2"
                                    End Select

                                    ' Create the full path of the Engage project file
                                    engagePath = pptpath & "\" & engageValue

                                    ' Run check of the value linking to Engage inteaction to see if 
                                    ' we need to account for a Quizmaker quiz or AQP Version that has not
                                    ' been linked using our beacon.
                                    index = InStr(engageValue, "\")

                                    ' Conditional check to handle what full path to evaluate
                                    If index = 0 Then
                                        ' Add value to counter if we dont find an link value
                                        engageNotLinked = engageNotLinked + 1
                                        ' A relative link is always reported as NOT LINKED, even
                                        ' when its file is found. Only a missing file replaces
                                        ' this with the longer status.
                                        reportString = "NOT LINKED"
                                        index = 0
                                        ' Run checkfile function to see if there is a file at this location
                                        projectExists = FileThere(engagePath)

                                        ' In check and report modes nothing is written here; the
                                        ' link is only counted.
                                        If projectExists = True Then
                                            ' If a file exists and we are running and action to check and or
                                            ' repair link
                                            If action = 2 Then
                                                ' Updating the tag value using pathDefault because the 
                                                ' tag has not been linked before
                                                ppt.ActivePresentation.Tags.Add("ENGAGE_INTERACTION_FILENAME_" & engageTabNumber, engagePath)
                                            End If
                                        Else
                                            ' A missing file beside the presentation is never
                                            ' rewritten. Raising quizNotLinked as well keeps it
                                            ' out of the updated count.
                                            quizNotLinked = quizNotLinked + 1
                                            reportString = "NOT LINKED - No such file at this path"
                                        End If
                                       
                                    Else
                                        ' If the index is found, only evaluate the 
                                        ' engage value.  If this is the case, then the links
                                        ' are supposed to be absolute path.
                                        engagePath = engageValue
                                        projectExists = FileThere(engagePath)

                                        ' An absolute path that exists is valid, so nothing is
                                        ' counted and its line carries no status.
                                        If projectExists = True Then
                                            ' We are properly linked, and nothing needs to happen
                                            ' if action > 2 we are going to do something, if act = 1
                                            ' then we are just creating the report
                                            '
                                            If autoUpdate = True Then
                                                ' Send message that the Engage value needs to be updates
                                                If action = 2 Then
                                                    ppt.ActivePresentation.Tags.Add("ENGAGE_INTERACTION_FILENAME_" & engageTabNumber, engagePath)
                                                End If
                                            Else
                                                engageNotLinked = engageNotLinked + 1
                                                quizNotLinked = quizNotLinked + 1
                                                reportString = "NOT LINKED - No such file at this path"
                                            End If
                                        Else
                                            ' A missing absolute file raises both counters, so it
                                            ' counts toward the total but not toward the number
                                            ' updated.
                                            engageNotLinked = engageNotLinked + 1
                                            quizNotLinked = quizNotLinked + 1
                                            reportString = "NOT LINKED - No such file at this path"
                                        End If
                                    End If

                                    ' Generating report based on entry and file path and action specified
                                    If reportString = "" Then
                                        ' Adding no error value, so leaving off report string
                                        reportText = reportText & linkLabel & " - " & engageType & ": " & ppt.ActivePresentation.Tags.Value(engageTagIndex) & vbNewLine
                                        reportString = ""
                                    Else
                                        ' Adding error value, so adding information to report string
                                        reportText = reportText & linkLabel & " - " & engageType & " (" & reportString & "): " & ppt.ActivePresentation.Tags.Value(engageTagIndex) & vbNewLine
                                        ' This must be cleared, because an empty reportString is
                                        ' how the next link is judged valid. A leftover status
                                        ' would mark it broken.
                                        reportString = ""
                                    End If

                                Case Else
                                    ' Do nothing
                            End Select ' loop for setting engage value
                        Next engageTagIndex

                        ' Mark that Engage tabs were found at the presentation level
                        engagePresent = True
                    Next

                Case Else

            End Select

            ' Stop checking presentation tags once the Engage tabs have been processed
            If engagePresent = True Then
                ' engagePresent is only set inside the per-number loop, so a count of 0 keeps the
                ' scan going through the remaining presentation tags. After one count tag has been
                ' processed, no later presentation tags are read.
                Exit For
            End If
        Next

        ' Get presentation slide count and setup loop
        slides = ppt.ActivePresentation.Slides.Count
        ' Slide tags use plain names without number suffixes. One slide can carry more than one of
        ' the three tags, and each gives its own "Slide N" line.
        For i = 1 To slides ' Handles all the tag information on the slide level

            ' Set tagCount to variable
            tagCount = ppt.ActivePresentation.Slides(i).Tags.Count

            ' Start internal loop for tags inside slides
            For tagIndex = 1 To tagCount

                ' Set tagName variable to store tag name for each iteration of loop
                tagName = ppt.ActivePresentation.Slides(i).Tags.Name(tagIndex)

                ' Find out tag for Quizmaker, Quizmaker(v2) or Engage project

                Select Case tagName
                    ' The three slide-level branches run the same steps as the presentation
                    ' branch. Only the tag name written back and the report label differ.
                    Case "QUIZMAKER_QUIZ_FILENAME" ' Handles Quizmaker(v1)
                        ' Update report string to add file type at slide level
                        linkLabel = "Quiz"

                        ' Count total quizs found
                        quizCount = 1

                        ' Setting Counters to Defaults
                        index = 0

                        ' Setting value to variables based on result of match
                        engageValue = ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex)

                        ' Create the full path of the Engage project file
                        engagePath = pptpath & "\" & engageValue

                        ' Run check of the value linking to Engage inteaction to see if 
                        ' we need to account for a Quizmaker quiz or AQP Version that has not
                        ' been linked using our beacon.
                        index = InStr(engageValue, "\")

                        ' Conditional check to handle what full path to evaluate
                        If index = 0 Then
                            ' Add value to counter if we dont find an link value
                            engageNotLinked = engageNotLinked + 1
                            reportString = "NOT LINKED"
                            index = 0
                            ' Run checkfile function to see if there is a file at this location
                            projectExists = FileThere(engagePath)

                            If projectExists = True Then
                                ' If a file exists and we are running and action to check and or
                                ' repair link
                                If action = 2 Then
                                    ' Updating the tag value using pathDefault because the 
                                    ' tag has not been linked before
                                    ppt.ActivePresentation.Slides(i).Tags.Add("QUIZMAKER_QUIZ_FILENAME", engagePath)
                                End If
                            Else
                                quizNotLinked = quizNotLinked + 1
                                reportString = "NOT LINKED - No such file at this path"
                            End If
                        Else
                            ' If the index is found, only evaluate the 
                            ' engage value.  If this is the case, then the links
                            ' are supposed to be absolute path.
                            engagePath = engageValue
                            projectExists = FileThere(engagePath)

                            If projectExists = True Then
                                ' We are properly linked, and nothing needs to happen
                                ' if action > 2 we are going to do something, if act = 1
                                ' then we are just creating the report
                                '
                                If autoUpdate = True Then
                                    ' Send message that the Engage value needs to be updates
                                    If action = 2 Then
                                        ppt.ActivePresentation.Slides(i).Tags.Add("QUIZMAKER_QUIZ_FILENAME", engagePath)
                                    End If
                                Else
                                    quizNotLinked = quizNotLinked + 1
                                    engageNotLinked = engageNotLinked + 1
                                    reportString = "NOT LINKED - No such file at this path"
                                End If
                            Else
                                quizNotLinked = quizNotLinked + 1
                                engageNotLinked = engageNotLinked + 1
                                reportString = "NOT LINKED - No such file at this path"
                            End If
                        End If

                        ' Generating report based on entry and file path and action specified
                        If reportString = "" Then
                            ' Adding no error value, so leaving off report string
                            reportText = reportText & "Slide " & ppt.ActivePresentation.Slides(i).SlideIndex & " - " & linkLabel & ": " & ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex) & vbNewLine
                            reportString = ""
                        Else
                            ' Adding error value, so adding information to report string
                            reportText = reportText & "Slide " & ppt.ActivePresentation.Slides(i).SlideIndex & " - " & linkLabel & " (" & reportString & "): " & ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex) & vbNewLine
                            reportString = ""
                        End If

                    Case "AQP_URL" ' Handles Quizmaker(v2)
                        ' Update report string to add file type at slide level
                        linkLabel = "Quiz(v2)"

                        ' Count total quizs found
                        quizCount = 1

                        ' Setting Counters to Defaults
                        index = 0

                        ' Setting value to variables based on result of match
                        engageValue = ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex)

                        ' Create the full path of the Engage project file
                        engagePath = pptpath & "\" & engageValue

                        ' Run check of the value linking to Engage inteaction to see if 
                        ' we need to account for a Quizmaker quiz or AQP Version that has not
                        ' been linked using our beacon.
                        index = InStr(engageValue, "\")

                        ' Conditional check to handle what full path to evaluate
                        If index = 0 Then
                            ' Add value to counter if we dont find an link value
                            engageNotLinked = engageNotLinked + 1
                            reportString = "NOT LINKED"
                            index = 0
                            ' Run checkfile function to see if there is a file at this location
                            projectExists = FileThere(engagePath)

                            If projectExists = True Then
                                ' If a file exists and we are running and action to check and or
                                ' repair link
                                If action = 2 Then
                                    ' Updating the tag value using pathDefault because the 
                                    ' tag has not been linked before
                                    ppt.ActivePresentation.Slides(i).Tags.Add("AQP_URL", engagePath)
                                End If
                            Else
                                quizNotLinked = quizNotLinked + 1
                                reportString = "NOT LINKED - No such file at this path"
                            End If
                        Else
                            ' If the index is found, only evaluate the 
                            ' engage value.  If this is the case, then the links
                            ' are supposed to be absolute path.
                            engagePath = engageValue
                            projectExists = FileThere(engagePath)

                            If projectExists = True Then
                                ' We are properly linked, and nothing needs to happen
                                ' if action > 2 we are going to do something, if act = 1
                                ' then we are just creating the report
                                '
                                If autoUpdate = True Then
                                    ' Send message that the Engage value needs to be updates
                                    If action = 2 Then
                                        ppt.ActivePresentation.Slides(i).Tags.Add("AQP_URL", engagePath)
                                    End If
                                Else
                                    quizNotLinked = quizNotLinked + 1
                                    engageNotLinked = engageNotLinked + 1
                                    reportString = "NOT LINKED - No such file at this path"
                                End If
                            Else
                                quizNotLinked = quizNotLinked + 1
                                engageNotLinked = engageNotLinked + 1
                                reportString = "NOT LINKED - No such file at this path"
                            End If
                        End If

                        ' Generating report based on entry and file path and action specified
                        If reportString = "" Then
                            ' Adding no error value, so leaving off report string
                            reportText = reportText & "Slide " & ppt.ActivePresentation.Slides(i).SlideIndex & " - " & linkLabel & ": " & ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex) & vbNewLine
                            reportString = ""
                        Else
                            ' Adding error value, so adding information to report string
                            reportText = reportText & "Slide " & ppt.ActivePresentation.Slides(i).SlideIndex & " - " & linkLabel & " (" & reportString & "): " & ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex) & vbNewLine
                            reportString = ""
                        End If
                    Case "ENGAGE_INTERACTION_FILENAME" ' Handles Engage tags at slide level
                        ' Update report string to add file type at slide level
                        linkLabel = "Engage"

                        ' Count total quizs found
                        quizCount = 2

                        ' Setting Counters to Defaults
                        index = 0

                        ' Setting value to variables based on result of match
                        engageValue = ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex)

                        ' Create the full path of the Engage project file
                        engagePath = pptpath & "\" & engageValue

                        ' Run check of the value linking to Engage inteaction to see if 
                        ' we need to account for a Quizmaker quiz or AQP Version that has not
                        ' been linked using our beacon.
                        index = InStr(engageValue, "\")

                        ' Conditional check to handle what full path to evaluate
                        If index = 0 Then
                            ' Add value to counter if we dont find an link value
                            engageNotLinked = engageNotLinked + 1
                            reportString = "NOT LINKED"
                            index = 0
                            ' Run checkfile function to see if there is a file at this location
                            projectExists = FileThere(engagePath)

                            If projectExists = True Then
                                ' If a file exists and we are running and action to check and or
                                ' repair link
                                If action = 2 Then
                                    ' Updating the tag value using pathDefault because the 
                                    ' tag has not been linked before
                                    ppt.ActivePresentation.Slides(i).Tags.Add("ENGAGE_INTERACTION_FILENAME", engagePath)
                                End If
                            Else
                                quizNotLinked = quizNotLinked + 1
                                reportString = "NOT LINKED - No such file at this path"
                            End If
                        Else
                            ' If the index is found, only evaluate the 
                            ' engage value.  If this is the case, then the links
                            ' are supposed to be absolute path.
                            engagePath = engageValue
                            projectExists = FileThere(engagePath)

                            If projectExists = True Then
                                ' We are properly linked, and nothing needs to happen
                                ' if action > 2 we are going to do something, if act = 1
                                ' then we are just creating the report
                                '
                                If autoUpdate = True Then
                                    ' Send message that the Engage value needs to be updates
                                    If action = 2 Then
                                        ppt.ActivePresentation.Slides(i).Tags.Add("ENGAGE_INTERACTION_FILENAME", engagePath)
                                    End If
                                Else
                                    engageNotLinked = engageNotLinked + 1
                                    quizNotLinked = quizNotLinked + 1
                                    reportString = "NOT LINKED - No such file at this path"
                                End If
                            Else
                                engageNotLinked = engageNotLinked + 1
                                quizNotLinked = quizNotLinked + 1
                                reportString = "NOT LINKED - No such file at this path"
                            End If
                        End If

                        ' Generating report based on entry and file path and action specified
                        If reportString = "" Then
                            ' Adding no error value, so leaving off report string
                            reportText = reportText & "Slide " & ppt.ActivePresentation.Slides(i).SlideIndex & " - " & linkLabel & ": " & ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex) & vbNewLine
                            reportString = ""
                        Else
                            ' Adding error value, so adding information to report string
                            reportText = reportText & "Slide " & ppt.ActivePresentation.Slides(i).SlideIndex & " - " & linkLabel & " (" & reportString & "): " & ppt.ActivePresentation.Slides(i).Tags.Value(tagIndex) & vbNewLine
                            reportString = ""
                        End If
                    Case Else
                        ' Do nothing.
                End Select
            Next
        Next

        ' Check to see if there was any tag data to be report on
        If reportText = "" Then
            ' If no quizzes where found means no eng data was detected at the slide level (Quizmaker, Quiz(v2), Engage)
            reportText = "There is no Articulate related data for this file!"

            ' Check if no report has happened because there was no Articulate information detected
            MsgBox(reportText, MsgBoxStyle.OkOnly, "Project Beacon Message")
            ' When nothing was found, this stops all further messages and the report file for
            ' every action, so an empty report is never saved.
            noReport = True
        End If

        ' Create a check, before sending through the main report
        ' Returns the number of total projects link inside quizzes related
        ' to only having a number of non-linked files.
        If noReport = False Then
            ' engageNotLinked counts every relative link plus every missing absolute link. Its
            ' value picks between the none, singular and plural messages.
            Select Case engageNotLinked
                Case 0 ' No unlinked project files
                    Select Case action
                        Case 0
                            save_report(reportText)
                        Case 1
                            answer = MsgBox("All Articulate Engage interactions and Quizmaker quizzes contain valid links!", MsgBoxStyle.OkOnly)
                        Case 2
                            MsgBox("There are no links to update! ")
                    End Select
                Case 1 ' Handle Messaging for one project
                    Select Case action
                        Case 0
                            save_report(reportText)
                        Case 1
                            answer = MsgBox("There is " & engageNotLinked & " Engage or Quizmaker project file not linked to this project!" & vbNewLine & vbNewLine & "Would you like to attempt to auto link this file now?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Auto Link Confirm")
                            If answer = vbYes Then
                                ' Starts a second full scan in rewrite mode instead of reusing
                                ' this scan's results. The counts shown afterwards come from that
                                ' rescan.
                                auto_link(1)
                            End If
                        Case 2
                            ' The difference is the number of links rewritten in this run. A
                            ' relative link whose file exists raises only engageNotLinked, while a
                            ' missing file raises both counters. Example: three relative links
                            ' with one file missing gives 3 and 1, so the message reads "2 out of
                            ' 3".
                            MsgBox(engageNotLinked - quizNotLinked & " out of " & engageNotLinked & " project file link has been updated." & vbNewLine)
                    End Select
                Case Else 'HANDLE MULTI LINKS DETECTED
                    Select Case action
                        Case 0
                            save_report(reportText)
                        Case 1
                            answer = MsgBox("There are " & engageNotLinked & " Engage and/or Quizmaker project files not linked to this project!" & vbNewLine & vbNewLine & "Would you like to attempt to auto link these files now?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Auto Link Confirm")
                            If answer = vbYes Then
                                auto_link(1)
                            End If
                        Case 2
                            MsgBox(engageNotLinked - quizNotLinked & " out of " & engageNotLinked & " project file links have been updated." & vbNewLine)
                    End Select
            End Select

        End If

        ' Unload main objects
        ppt = Nothing

        ' Always 0. The callers do not use the result.
        Return 0
    End Function

    ' Function to check if file exists at hyperlink path
    Function FileThere(ByVal FileName As String) As Boolean
        ' Return whether the file exists or not
        Try
            ' Dir returns an empty string when nothing matches, so any non-empty result means
            ' found. Dir also expands * and ? wildcards, so such a value counts as present if any
            ' file matches. With vbNormal, hidden and system files are not matched and count as
            ' missing. An invalid path makes Dir throw, which is reported as missing.
            FileThere = Dir(FileName, vbNormal) > ""
        Catch
            FileThere = False
        End Try
    End Function

    ''' <summary>
    ''' Reruns the full scan in rewrite mode. Absolute links and missing files are left as they are.
    ''' </summary>
    Function auto_link(ByVal action As Integer)
        ' Runs to auto replace link of interactions.  If links are internal, the path to the PowerPoint Presentation is 
        ' added to the interaction name.  If links are different then the PowerPoint file location, assume full paths
        ' are give, and only do a check if file exists with "file there function".

        ' Calling generate report with action of 2 will update link values for non-linked project files
        generate_report(2)

        Return 0

    End Function

    ''' <summary>
    ''' Writes the report text passed in reportText beside the presentation, then offers to open
    ''' it. The paths are also kept in the class fields projectPath, projectName, reportName and
    ''' savePath.
    ''' </summary>
    Function save_report(ByVal reportText As String)

        ' Declare objects for FSO
        Dim fileSys As Object
        Dim saveFile As Object

        ' Setting the PowerPoint Application Object
        Dim ppt As Microsoft.Office.Interop.PowerPoint.Application
        ppt = Globals.ThisAddIn.Application

        ' Set project path and project name and set reportName
        projectPath = ppt.ActivePresentation.Path
        projectName = ppt.ActivePresentation.Name
        ' Example: "Course.pptx" gives "Course.pptx - Project Report.txt", saved in the
        ' presentation's own folder.
        reportName = projectName & " - Project Report.txt"

        ' Define SaveFilePath based on projectPath and reportName
        savePath = projectPath & "\" & reportName

        ' Passes reportName to the filename variable in SaveDialogFile for creation before opening dialog
        SaveFileDialog1.FileName = reportName

        ' Create New FSO Text File
        fileSys = CreateObject("Scripting.FileSystemObject")
        ' With ForWriting and create set to True, the file is made if absent and an earlier report
        ' of the same name is overwritten. Unicode keeps file names outside the system code page.
        saveFile = fileSys.OpenTextFile(savePath, ForWriting, True, TristateTrue)

        ' Write out the text to the file and close it right away
        saveFile.Write(reportText)
        saveFile.Close()

        ' Display to user via prompt where the file has been saved and ask them if they want to open it.
        answer = MsgBox("Report has been generated and saved to:" & vbNewLine & vbNewLine & savePath & vbNewLine & vbNewLine & "Would you like to open this file now?", MsgBoxStyle.YesNo, "Confirm Open")

        If answer = vbYes Then
            ' If user selects yes, the open it using the Shell Default View

            Try
                ' Opening goes through the shell file association. Any failure is caught and the
                ' saved path is shown instead, since the report is already on disk.
                System.Diagnostics.Process.Start(savePath, 1)
            Catch ex As Exception
                MsgBox("Could not open default text editor!" & vbNewLine & vbNewLine & "File can be accessed from the following location." & vbNewLine & vbNewLine & savePath, MsgBoxStyle.Exclamation, "Warning")
            End Try

        End If

        ' Unload main objects
        ppt = Nothing

        Return 0

    End Function

    Private Sub genReport_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles genReport.Click

        ' Report mode. The file is only written when at least one link was found.
        generate_report(0)

    End Sub

    Private Sub checkLinks_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles checkLinks.Click

        ' Check mode, which may lead into auto link after a Yes.
        generate_report(1)

    End Sub

    Private Sub autoLink_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles autoLink.Click

        ' This button runs the rewrite directly with no confirmation, unlike Check Links, which
        ' asks first.
        generate_report(2)

    End Sub

    Private Sub About_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles About.Click
        ' A new form is made on each click and shown modally, so PowerPoint waits until it closes.
        ofrmAbout = New SplashScreen1
        ofrmAbout.ShowDialog()
    End Sub

    Private Sub Donate_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Donate.Click

        ' If the browser cannot be started, the address is shown in a message instead.
        Try
            Process.Start("http://www.builtbyburton.com/?p=602")
        Catch ex As Exception
            MsgBox("Your current security policy is preventing your browser from opening!" & vbNewLine & vbNewLine & "Please visit the following link to make a donation." & vbNewLine & vbNewLine & "http://www.builtbyburton.com/?p=602", MsgBoxStyle.Exclamation, "Security Warning")
        End Try

    End Sub

End Class
