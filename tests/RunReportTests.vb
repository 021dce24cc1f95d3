Public Class RunReportTests
    Inherits TestBase

    ''' <summary>
    ''' Runs a report as a user would on the sample schedule and returns the chart's lines (the
    ''' headings, then one row per task), or Nothing when no chart was saved.
    ''' </summary>
    Private Function RunReport(ByVal oDialogs As ModalDialogs, ByVal sReport As String, ByVal sIPT As String, ByVal sLADate As String,
                               Optional ByVal sTemplate As String = "Standard Columns", Optional ByVal iSortColumn As Integer = 0,
                               Optional ByVal sProgressType As String = "", Optional ByVal oForm As frmMain = Nothing) As String()
        ' Without a form, a fresh sample profile with the given progress type is saved and a new
        ' main window is opened; a form that is passed in is used as it stands.
        If oForm Is Nothing Then
            SaveSampleProfile(sProgressType:=sProgressType)
            oForm = ShowMain()
        End If
        Dim oReport = CType(oForm.Controls.Find(sReport, True)(0), RadioButton)
        ' For a radio inside grpSubSlippedAct, rbtnSlippedActs is checked before the report radio
        ' itself.
        If oReport.Parent Is oForm.grpSubSlippedAct Then oForm.rbtnSlippedActs.Checked = True
        oReport.Checked = True
        oForm.txtLADate.Text = sLADate
        oForm.cbTemplate.Text = sTemplate
        ' Refreshing fills the sort field list from the template before an index is chosen; sort
        ' type index 3 shows as Date.
        oForm.btnRefreshTempCols.PerformClick()
        oForm.cbSortField1.SelectedIndex = iSortColumn
        oForm.cbSortType1.SelectedIndex = 3
        oForm.cbSortOrder.Text = "Descending"
        oForm.txtRunIPT.Text = sIPT
        oForm.btnRun.PerformClick()
        oForm.Close()
        ' The chart file is named from the template and the IPT; Nothing means no chart was
        ' written.
        Dim sChart = Path.Combine(SaveDir, sTemplate & " - " & sIPT & ".mlp")
        Return If(File.Exists(sChart), File.ReadAllLines(sChart), Nothing)
    End Function

    Private Shared Function RowIDs(ByVal sLines As String()) As String
        ' Skips the heading line and keeps each row's first tab-separated cell, which is the task
        ' ID.
        Return String.Join(",", sLines.Skip(1).Select(Function(s) s.Split(vbTab(0))(0)))
    End Function

    <Theory>
    <InlineData("rbtnStatDate", "ENG", "3/22/2024", "4,5")>
    <InlineData("rbtnIncLA", "ENG", "3/22/2024", "4,5,6")>
    <InlineData("rbtnLookAhead", "MFG", "4/10/2024", "10")>
    <InlineData("rbtnCompActs", "ENG", "1/1/2024", "3")>
    <InlineData("rbtnInterfaces", "TST", "5/10/2024", "7,11")>
    <InlineData("rbtnTasksAtRisk", "ENG", "", "4,5")>
    <InlineData("rbtnTasksAtRisk", "ENG", "", "5", "Status Date")>
    Public Sub RunReport_ChartsTheTasksEachFilterSelects(ByVal sReport As String, ByVal sIPT As String, ByVal sLADate As String, ByVal sExpected As String,
                                                         Optional ByVal sProgressType As String = "")
        Using oDialogs As New ModalDialogs
            Dim sLines = RunReport(oDialogs, sReport, sIPT, sLADate, sProgressType:=sProgressType)
            ' The dialogs' text becomes the failure message, so a missing chart shows what the
            ' program said.
            Assert.True(sLines IsNot Nothing, oDialogs.AllText)
            Assert.Equal("ID" & vbTab & "Task Name" & vbTab & "IPT" & vbTab & "Start" & vbTab & "Finish" & vbTab & "Float", sLines(0))
            Assert.Equal(sExpected, RowIDs(sLines))
            Assert.Contains("The chart was saved as", oDialogs.AllText)
        End Using
        Assert.True(Project.ScreenUpdating)
        ' Tasks at Risk constrains the milestones while it runs and puts them back.
        Assert.Equal("As Soon As Possible", Project.ActiveProject.Tasks(7).ConstraintType)
    End Sub

    <Fact>
    Public Sub RunReport_InterfacesTwiceInOneSession_ChartsTheSameTasks()
        Using oDialogs As New ModalDialogs
            Assert.Equal("7,11", RowIDs(RunReport(oDialogs, "rbtnInterfaces", "MFG", "5/10/2024")))
            Assert.Equal("7,11", RowIDs(RunReport(oDialogs, "rbtnInterfaces", "MFG", "5/10/2024")))
        End Using
    End Sub

    <Fact>
    Public Sub RunReport_FailedSave_ShowsTheErrorAndRestoresTheSchedule()
        Using oDialogs As New ModalDialogs
            oDialogs.Answer = "Close"
            SaveSampleProfile()
            ' Without its save folder the chart cannot be written, so the run ends in the error
            ' dialog, which the Close answer dismisses.
            Directory.Delete(SaveDir)
            Assert.Null(RunReport(oDialogs, "rbtnTasksAtRisk", "ENG", "", oForm:=ShowMain()))
            Assert.Contains("lblProcedure=btnRun_Click", oDialogs.AllText)
        End Using
        ' The constraints on tasks 7 and 15, along with DisplayAlerts, are back to normal even
        ' after the failed save.
        Assert.Equal("As Soon As Possible", Project.ActiveProject.Tasks(7).ConstraintType)
        Assert.Equal("As Soon As Possible", Project.ActiveProject.Tasks(15).ConstraintType)
        Assert.True(Project.DisplayAlerts)
    End Sub

    <Theory>
    <InlineData("rbtnLookAhead", "MFG", "4/10/2024", "10")>
    <InlineData("rbtnIncLA", "ENG", "3/22/2024", "4,5,6")>
    Public Sub FirstSave_RunsFromTheSameMainWindow_WhichReopensOnTheReportType(ByVal sReport As String, ByVal sIPT As String, ByVal sLADate As String, ByVal sExpected As String)
        Using oDialogs As New ModalDialogs
            Dim oSettings = ShowSettings()
            Assert.Equal("Default Profile", oSettings.cbProfile.Text)
            FillForm(oSettings)
            oSettings.btnSaveSettings.PerformClick()
            ' With no profile yet, the settings window offers Default Profile, and saving it
            ' writes that profile's XML file.
            Assert.True(File.Exists(Path.Combine(SettingsProfile.SettingsDir, "Default Profile.xml")), oDialogs.AllText)
            Assert.Equal(sExpected, RowIDs(RunReport(oDialogs, sReport, sIPT, sLADate, oForm:=oSettings.mainForm)))
            Dim oForm = ShowMain()
            Assert.True(CType(oForm.Controls.Find(sReport, True)(0), RadioButton).Checked)
            oForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RunReport_SortsRowsAndFillsPeriodVariance()
        Using oDialogs As New ModalDialogs
            ' The file dialog is answered with the previous-period schedule, from which the Period
            ' Variance cells are filled.
            oDialogs.InputText = Path.Combine(StubsDir, "Sample Schedule (previous period).txt")
            oDialogs.Answer = "Open"
            Dim sLines = RunReport(oDialogs, "rbtnIncLA", "ENG", "3/22/2024", "Period Variance", 3)
            Assert.True(sLines IsNot Nothing, oDialogs.AllText)
            ' Descending by finish date: 5 (4/5), 6 (3/22), 4 (3/8).
            Assert.Equal("5,6,4", RowIDs(sLines))
            Assert.Equal("5" & vbTab & "Detailed design" & vbTab & "4/5/2024" & vbTab & "S:+5 F:+5", sLines(1))
            Assert.Equal("4" & vbTab & "Preliminary design" & vbTab & "3/8/2024" & vbTab & "F:+5 %C:N/C", sLines(3))
        End Using
        ' Only one project stays open, so the previous-period schedule was closed after use.
        Assert.Equal(1, Project.Projects.Count)
    End Sub

    <Fact>
    Public Sub RunReport_WithoutIPT_SaysSoAndChartsNothing()
        Using oDialogs As New ModalDialogs
            ' An empty IPT stops the run with a message before any chart is saved.
            Assert.Null(RunReport(oDialogs, "rbtnStatDate", "", "3/22/2024"))
            Assert.Contains("You must enter the IPT / Organization to report on", oDialogs.AllText)
        End Using
    End Sub
End Class
