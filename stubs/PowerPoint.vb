' Stand-in for PowerPoint's object model, with only what the add-in calls. A presentation is
' read from a real .pptx: its own tags and each slide's tags. Tags.Add changes them in memory
' only; nothing is saved back to the file. Indexes start at 1, as in PowerPoint.

Namespace Global.Microsoft.Office.Interop.PowerPoint
    Public Class Application
        Public Property ActivePresentation As Presentation
    End Class

    Public Class Presentation
        ''' <summary>The folder that holds the presentation.</summary>
        Public ReadOnly Property Path As String
        ''' <summary>The presentation's file name.</summary>
        Public ReadOnly Property Name As String
        Public ReadOnly Property Tags As Tags
        Public ReadOnly Property Slides As New Slides

        Public Sub New(ByVal fileName As String)
            fileName = System.IO.Path.GetFullPath(fileName)
            Path = System.IO.Path.GetDirectoryName(fileName)
            Name = System.IO.Path.GetFileName(fileName)
            Using document = DocumentFormat.OpenXml.Packaging.PresentationDocument.Open(fileName, False)
                Dim part = document.PresentationPart
                Tags = ReadTags(part)
                Dim slideIds = part.Presentation.SlideIdList
                If slideIds IsNot Nothing Then
                    For Each slideId In slideIds.Elements(Of DocumentFormat.OpenXml.Presentation.SlideId)()
                        Slides.Add(New Slide(Slides.Count + 1, ReadTags(part.GetPartById(slideId.RelationshipId))))
                    Next
                End If
            End Using
        End Sub

        Private Shared Function ReadTags(ByVal part As DocumentFormat.OpenXml.Packaging.OpenXmlPart) As Tags
            Dim result As New Tags
            For Each tagsPart In part.GetPartsOfType(Of DocumentFormat.OpenXml.Packaging.UserDefinedTagsPart)()
                For Each tag In tagsPart.TagList.Elements(Of DocumentFormat.OpenXml.Presentation.Tag)()
                    result.Add(tag.Name.Value, tag.Val.Value)
                Next
            Next
            Return result
        End Function
    End Class

    Public Class Slides
        Private ReadOnly items As New List(Of Slide)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Slide
            Get
                Return items(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Friend Sub Add(ByVal slide As Slide)
            items.Add(slide)
        End Sub
    End Class

    Public Class Slide
        Public ReadOnly Property SlideIndex As Integer
        Public ReadOnly Property Tags As Tags

        Friend Sub New(ByVal slideIndex As Integer, ByVal tags As Tags)
            Me.SlideIndex = slideIndex
            Me.Tags = tags
        End Sub
    End Class

    ''' <summary>Named string values; names are kept in capitals and matched in any case, as in PowerPoint.</summary>
    Public Class Tags
        Private ReadOnly names As New List(Of String)
        Private ReadOnly values As New List(Of String)

        Public ReadOnly Property Count As Integer
            Get
                Return names.Count
            End Get
        End Property

        Public Function Name(ByVal index As Integer) As String
            Return names(index - 1)
        End Function

        Public Function Value(ByVal index As Integer) As String
            Return values(index - 1)
        End Function

        ''' <summary>Sets the value of the tag of that name, or adds the tag where there is none.</summary>
        Public Sub Add(ByVal name As String, ByVal value As String)
            name = name.ToUpperInvariant()
            Dim index = names.IndexOf(name)
            If index < 0 Then
                names.Add(name)
                values.Add(value)
            Else
                values(index) = value
            End If
        End Sub
    End Class
End Namespace
