''' <summary>
''' Covers starting the add-in. Without a licence, the Task Review command shows a not-activated
''' message and never opens the main window. With a saved profile, the main window opens with no
''' dialogs and shows the schedule's status date and the profile.
''' </summary>
Public Class StartTests
    Inherits TestBase

    <Fact>
    Public Sub TaskReviewCommand_WithoutLicence_ShowsSplashThenRefuses()
        Dim oAddin As New AddinModule With {.HostApplication = Project}
        Common.objProject = Nothing
        Using oDialogs As New ModalDialogs
            Try
                oAddin.TaskReview_Click()
            Catch ex As ArgumentException
                ' The stand-in is no COM object, so releasing it raises once the windows close.
            End Try
            Assert.Contains("Task Review 2024 is not activated", oDialogs.AllText)
            Assert.DoesNotContain("frmMain", oDialogs.AllText)
        End Using
        Assert.Null(Common.oMainForm)
    End Sub

    <Fact>
    Public Sub MainWindow_LoadsOnSampleSchedule()
        SaveSampleProfile()
        Using oDialogs As New ModalDialogs
            Dim oForm = ShowMain()
            ' An empty record means no modal window appeared while the main form loaded.
            Assert.Equal("", oDialogs.AllText)
            Assert.True(oForm.btnRun.Enabled)
            Assert.Equal("From Status Date of 3/1/24", oForm.rbtnStatDate.Text)
            Assert.Equal("Default Profile", oForm.cbProfile.Text)
            oForm.Close()
        End Using
    End Sub
End Class
