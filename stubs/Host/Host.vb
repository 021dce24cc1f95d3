' Host example: stands in for Microsoft Project's part in starting the add-in, and no more. It opens
' the schedule named on its command line in the Microsoft Project stand-in (none given: no project
' open), registers what the add-in looks for of Milestones as its installer would, and runs the
' Task Review command as the host's button would.
Module Host
    <STAThread>
    Sub Main(ByVal args As String())
        Dim oProject As New Microsoft.Office.Interop.MSProject.Application
        If args.Length > 0 Then oProject.FileOpen(args(0))

        Milestones.Register()

        Dim oAddin As New TaskReview2024.AddinModule With {.HostApplication = oProject}
        Try
            oAddin.TaskReview_Click()
        Catch ex As Exception
            Console.WriteLine("Task Review command ended with: " & ex.GetType().Name & ": " & ex.Message)
        End Try
    End Sub
End Module
