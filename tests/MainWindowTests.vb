''' <summary>
''' Checks the main window against the profile store and the error dialog. The first test runs an
''' rbtnLookAhead report with a template and a date sort, then checks that OptRptType follows each
''' report radio as it is checked (3, then 4). It also checks that switching to rbtnCompActs shows
''' the unset template and a None sort, and that switching back restores the earlier choices. The
''' second test calls Common.ShowError, answers the dialog with Close and reads each label's value
''' from the ModalDialogs text.
''' </summary>
Public Class MainWindowTests
    Inherits TestBase

    <Fact>
    Public Sub ReportTypeChoice_IsSavedAndRestoredPerType()
        SaveSampleProfile()
        Using oDialogs As New ModalDialogs
            Dim oForm = ShowMain()
            oForm.rbtnLookAhead.Checked = True
            oForm.txtLADate.Text = "4/10/2024"
            oForm.cbTemplate.Text = "Standard Columns"
            oForm.btnRefreshTempCols.PerformClick()
            Assert.Equal("4: Start ", oForm.cbSortField1.Items(4))
            oForm.cbSortField1.SelectedIndex = 4
            oForm.cbSortType1.SelectedIndex = 3
            oForm.txtRunIPT.Text = "MFG"
            oForm.btnRun.PerformClick()
            Assert.Equal(3, SettingsProfile.Read().OptRptType)

            oForm.rbtnCompActs.Checked = True
            Assert.Equal(4, SettingsProfile.Read().OptRptType)
            Assert.Equal("Please Select the Template to Use", oForm.cbTemplate.Text)
            Assert.Equal("None", oForm.cbSortField1.Text)

            oForm.rbtnLookAhead.Checked = True
            Assert.Equal("Standard Columns", oForm.cbTemplate.Text)
            Assert.Equal("4: Start ", oForm.cbSortField1.Text)
            Assert.Equal("Date", oForm.cbSortType1.Text)
            oForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ShowError_FillsTheErrorDialogsDetails()
        Using oDialogs As New ModalDialogs
            oDialogs.Answer = "Close"
            Common.ShowError("120", "13-Type mismatch", "btnRun_Click", "frmMain", "Charting")
            Assert.Contains("lblLineNumber=120", oDialogs.AllText)
            Assert.Contains("lblDescription=13-Type mismatch", oDialogs.AllText)
            Assert.Contains("lblProcedure=btnRun_Click", oDialogs.AllText)
            Assert.Contains("lblModule=frmMain", oDialogs.AllText)
            Assert.Contains("lblStatus=Charting", oDialogs.AllText)
        End Using
    End Sub
End Class
