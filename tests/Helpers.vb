<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Presentations made for a test, and the add-in started on them as the example starts it.</summary>
Module Helpers
    ''' <summary>
    ''' Each call makes a new folder under the temp path, named by a GUID, so tests keep their files
    ''' apart.
    ''' </summary>
    Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "beacon-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Writes Course.pptx in the folder; each tag is "NAME=value".</summary>
    Function MakePresentation(ByVal folder As String, ByVal presentationTags As String(), ParamArray slides As String()()) As String
        Dim fileName = Path.Combine(folder, "Course.pptx")
        ' Disposing the package at End Using writes it out, so the file is complete only after
        ' this block.
        Using document = PresentationDocument.Create(fileName, DocumentFormat.OpenXml.PresentationDocumentType.Presentation)
            Dim part = document.AddPresentationPart()
            part.Presentation = New P.Presentation(New P.SlideIdList())
            AddTags(part, presentationTags)
            For Each slideTags In slides
                Dim slidePart = part.AddNewPart(Of SlidePart)()
                slidePart.Slide = New P.Slide(New P.CommonSlideData(New P.ShapeTree()))
                AddTags(slidePart, slideTags)
                ' Ids start at 256 and grow with the list, 256 then 257; RelationshipId ties each
                ' id to its slide part.
                part.Presentation.SlideIdList.Append(New P.SlideId With {.Id = 256UI + CUInt(part.Presentation.SlideIdList.Count()), .RelationshipId = part.GetIdOfPart(slidePart)})
            Next
        End Using
        Return fileName
    End Function

    Private Sub AddTags(ByVal part As OpenXmlPart, ByVal tags As String())
        ' Name is the text before the first "=", value all after it: "A=b=c" gives A and "b=c".
        part.AddNewPart(Of UserDefinedTagsPart)().TagList = New P.TagList(
            tags.Select(Function(t) New P.Tag With {.Name = t.Split("="c)(0), .Val = t.Substring(t.IndexOf("="c) + 1)}))
    End Sub

    ''' <summary>
    ''' Tags keeps names in capitals, so pass a capitalised name; gives Nothing where none matches.
    ''' </summary>
    Function TagValue(ByVal tags As Microsoft.Office.Interop.PowerPoint.Tags, ByVal name As String) As String
        For i = 1 To tags.Count
            If tags.Name(i) = name Then Return tags.Value(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Clicks the ribbon button with that label and answers each modal form it opens, in turn, with
    ''' the button of that text; returns each form's caption and message, a line each.
    ''' </summary>
    Function Click(ByVal addIn As ArticulateBeacon.ThisAddIn, ByVal label As String, ParamArray answers As String()) As List(Of String)
        Dim shown As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        ' Tick runs on the UI thread inside the modal form's message loop, so it answers forms
        ' while PerformClick still waits.
        AddHandler timer.Tick,
            Sub()
                Dim form = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso Not answered.Contains(f))
                If form Is Nothing Then Return
                ' Answered forms are remembered so one still closing isn't answered twice.
                answered.Add(form)
                Dim message = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                shown.Add(form.Text & vbLf & If(message IsNot Nothing, message.GetValue(form),
                    String.Join(vbLf, form.Controls.OfType(Of Label)().Select(Function(l) l.Text))))
                ' The nth form takes the nth answer; past the answers, the empty text matches no
                ' button and the form is cancelled.
                Dim answer = If(shown.Count <= answers.Length, answers(shown.Count - 1), "")
                Dim button = form.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = answer)
                If button Is Nothing Then form.DialogResult = DialogResult.Cancel Else button.PerformClick()
            End Sub
        timer.Start()
        ' Only the first tab's first group is searched; First throws where no button has that
        ' label.
        addIn.Ribbon.Tabs(0).Groups(0).Items.First(Function(b) b.Label = label).PerformClick()
        timer.Stop()
        Return shown
    End Function
End Module
