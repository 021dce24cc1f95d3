''' <summary>
''' The class the host loads. The host hands in its application object as HostApplication and runs
''' TaskReview_Click from its Task Review button.
''' </summary>
Public Class AddinModule
    Public Shared CurrentInstance As AddinModule
    Public HostApplication As Object

    Public Sub New()
        CurrentInstance = Me
    End Sub

    ''' <summary>
    ''' The Task Review command: the splash, the licence check and the main window.
    ''' </summary>
    Public Sub TaskReview_Click()
        ' Marshal.GetActiveObject is not to be had everywhere, so the host's own object is used.
        If objProject Is Nothing Then objProject = HostApplication

        Dim oTaskReview As New clsTaskReview
        oTaskReview.AppInstance = Me
        oTaskReview.Show()
    End Sub
End Class
