' Stand-in for PowerPoint (ProgId "PowerPoint.Application"), the presentation program that can't be
' had here: only what the chart export calls. A saved presentation is plain text, one line per
' slide naming the file it holds.
Namespace PowerPoint
    <ProgId("PowerPoint.Application")>
    Public Class Application
        Public ReadOnly Property Presentations As New Presentations

        Public Sub Quit()
        End Sub
    End Class

    Public Class Presentations
        Public Function Add(Optional ByVal WithWindow As Object = Nothing) As Presentation
            Return New Presentation
        End Function
    End Class

    Public Class Presentation
        Public ReadOnly Property Slides As New Slides

        Public Sub SaveAs(ByVal FileName As String)
            File.WriteAllLines(FileName, Slides.Select(Function(s, i) "Slide " & (i + 1) & ": " & String.Join(", ", s.Shapes)))
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Slides
        Inherits List(Of Slide)

        Public Overloads Function Add(ByVal Index As Integer, ByVal Layout As Integer) As Slide
            Dim oSlide As New Slide
            Insert(Index - 1, oSlide)
            Return oSlide
        End Function
    End Class

    Public Class Slide
        Public ReadOnly Property Shapes As New Shapes
    End Class

    Public Class Shapes
        Inherits List(Of String)

        Public Function AddOLEObject(Optional ByVal Left As Single = 0, Optional ByVal Top As Single = 0, Optional ByVal Width As Single = -1,
                                     Optional ByVal Height As Single = -1, Optional ByVal ClassName As String = "", Optional ByVal FileName As String = "") As String
            MyBase.Add(FileName)
            Return FileName
        End Function
    End Class
End Namespace
