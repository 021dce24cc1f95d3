Public Class clsTaskReview

#Region "INTERNAL VARIABLES"
    Public AppInstance
#End Region
    ''' <summary>
    ''' Attaches to the running Project if needed, and disposes the modal splash and releases that
    ''' COM reference once it closes, or throws.
    ''' </summary>
    Public Sub Show()

        Dim Splash As New frmSplash

        If objProject Is Nothing Then
            objProject = System.Runtime.InteropServices.Marshal.GetActiveObject("MSProject.Application")
        End If
        Try
            Splash.ShowDialog()
        Finally
            Splash.Dispose()
            If Not objProject Is Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(objProject)
                objProject = Nothing
            End If
        End Try
    End Sub

End Class
