Public Class clsTaskReview

#Region "INTERNAL VARIABLES"
    Public AppInstance
#End Region
    ''' <summary>
    ''' Attaches to the running Project if needed, and releases that COM reference once the modal
    ''' splash closes.
    ''' </summary>
    Public Sub Show()

        Dim Splash As New frmSplash

        If objProject Is Nothing Then
            objProject = System.Runtime.InteropServices.Marshal.GetActiveObject("MSProject.Application")
        End If
        Splash.ShowDialog()
        If Not objProject Is Nothing Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objProject)
            objProject = Nothing
        End If
    End Sub

End Class
