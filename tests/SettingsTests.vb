''' <summary>
''' Drives the settings dialog through its public controls and menu items while a ModalDialogs
''' instance answers and records every modal window, then reads profiles back with
''' SettingsProfile.Read to check what was stored. Each test starts from the clean state TestBase
''' builds, saves sample profiles where it needs them, and opens the dialog with ShowSettings, which
''' also opens a main form. The form is closed before the persisted results are checked. The tests
''' cover saving, validation messages, importing registry-stored profiles, and switching, renaming
''' and deleting profiles.
''' </summary>
Public Class SettingsTests
    Inherits TestBase

    <Fact>
    Public Sub CheckAndSaveSettings_SavesTheProfileReadBackByRead()
        ' The profile is saved, then changed and saved again with OptRptType 3 and LADate set,
        ' values FillForm never touches, so the asserts at the end show that saving from the
        ' dialog keeps them rather than resetting them.
        Dim oSaved = SaveSampleProfile("Saved")
        oSaved.OptRptType = 3
        oSaved.LADate = "4/10/2024"
        oSaved.Save()
        Using oDialogs As New ModalDialogs
            Dim oForm = ShowSettings()
            Assert.Equal("Profile Saved to Schedule: Default Profile", oForm.lblLastSavedProfile.Text)
            ' The target-field list must hold exactly 53 choices for the sample schedule when the
            ' dialog opens.
            Assert.Equal(53, oForm.cbTargetField.Items.Count)
            FillForm(oForm)
            ' The collected dialog text is passed as the failure message, so a refused save
            ' reports which validation messages were shown.
            Assert.True(oForm.CheckAndSaveSettings("Saved"), oDialogs.AllText)
            oForm.Close()
        End Using
        ' A successful save also records "Saved" as the last-used profile.
        Assert.Equal("Saved", SettingsProfile.LastUsedProfile)
        Dim oRead = SettingsProfile.Read("Saved")
        ' Fields are stored as field constants, so the expected values go through Field rather
        ' than display names; for example "Text2 (Milestone ID)" chosen in FillForm is stored as
        ' the constant for Text2.
        Assert.Equal(Field("Text2"), oRead.MSIDField)
        Assert.Equal(Field("Date1"), oRead.TargetField)
        Assert.Equal(Field("Number2"), oRead.CamPercField)
        Assert.Equal(Field("% Complete"), oRead.ProgressType)
        ' TARThresh holds the risk threshold typed into txtThresh_Risk, here -2 from FillForm.
        Assert.Equal("-2", oRead.TARThresh)
        Assert.Equal(SaveDir, oRead.SaveLoc)
        Assert.Equal(3, oRead.OptRptType)
        Assert.Equal("4/10/2024", oRead.LADate)
    End Sub

    <Fact>
    Public Sub CheckAndSaveSettings_RefusesBadInputWithItsMessages()
        Using oDialogs As New ModalDialogs
            Dim oForm = ShowSettings()
            FillForm(oForm)
            ' Each of these lines breaks exactly one check; float is set to Text1 while FillForm
            ' already put Text1 in the IPT list, which produces the duplicate-field message.
            oForm.txtSaveLoc.Text = Path.Combine(SaveDir, "missing")
            oForm.cbMSIDFIeld.SelectedIndex = -1
            oForm.txtThresh_Risk.Text = "many"
            oForm.txtThresh_Impact.Text = ""
            Choose(oForm.cbFloatField, "Text1 (IPT)")
            Assert.False(oForm.CheckAndSaveSettings("Bad"))
            oForm.Close()
            Assert.Contains("-- The save location entered is not valid", oDialogs.AllText)
            Assert.Contains("-- Field identifying the milestone is invalid", oDialogs.AllText)
            Assert.Contains("-- You must enter a threshold for the Tasks at Risk", oDialogs.AllText)
            Assert.Contains("-- Program milestone impact threshold must be an integer", oDialogs.AllText)
            Assert.Contains("-- The field Text1 is chosen more than once", oDialogs.AllText)
            ' The template location set by FillForm stays valid, so its message must not appear
            ' among the others.
            Assert.DoesNotContain("template location", oDialogs.AllText)
        End Using
        ' A refused save writes nothing, so no profile named "Bad" can be read back.
        Assert.Null(SettingsProfile.Read("Bad"))
    End Sub

    <Fact>
    Public Sub ImportPriorProfiles_MakesAProfileFileWithFieldConstants()
        Const sRoot As String = "Software\OBTEREL\TaskReview\Profiles"
        ' These keys mimic an older registry profile called "weekly review"; names starting with 2
        ' hold report 2's template and its first sort field and sort type.
        RegistryManip.SaveRegSetting(sRoot, "\weekly review", "cbIPTField", "Text1")
        RegistryManip.SaveRegSetting(sRoot, "\weekly review", "cbProgressType", "Status Date")
        RegistryManip.SaveRegSetting(sRoot, "\weekly review", "fldTARThresh", "4")
        RegistryManip.SaveRegSetting(sRoot, "\weekly review", "2cbTemplate", "Standard Columns")
        RegistryManip.SaveRegSetting(sRoot, "\weekly review", "2cbSortfield1", 3)
        RegistryManip.SaveRegSetting(sRoot, "\weekly review", "2cbSortType1", 2)
        Dim oAddin As New AddinModule With {.HostApplication = Project}

        Using oDialogs As New ModalDialogs
            ' Answering Yes confirms the import prompt.
            oDialogs.Answer = "Yes"
            Dim oForm = ShowSettings()
            oForm.ConvertToolStripMenuItem.PerformClick()
            Assert.Contains("You imported 1 old profiles", oDialogs.AllText)
            Assert.Contains("weekly review", oForm.cbProfile.Items.Cast(Of String)())
            oForm.Close()
        End Using
        Dim oRead = SettingsProfile.Read("weekly review")
        ' The registry kept the name Text1, and the import turns it into the field constant.
        Assert.Equal(Field("Text1"), oRead.IPTField)
        Assert.Equal("Status Date", oRead.ProgressType)
        Assert.Equal("4", oRead.TARThresh)
        ' Report options are loaded only by RetrieveReportOptions, so it must run before
        ' LastUsedTemplates, SortFields and SortTypes are read; SortFields(2, 1) then returns the
        ' 3 stored as 2cbSortfield1.
        oRead.RetrieveReportOptions()
        Assert.Equal("Standard Columns", oRead.LastUsedTemplates(2))
        Assert.Equal(3, oRead.SortFields(2, 1))
        Assert.Equal(2, oRead.SortTypes(2, 1))
    End Sub
    <Fact>
    Public Sub SwitchProfile_LoadsItsProgressType_SavesEditsUnderTheProfileLeft_CancelStays()
        SaveSampleProfile()
        SaveSampleProfile("Status", "Status Date")
        Using oDialogs As New ModalDialogs
            Dim oForm = ShowSettings()
            Choose(oForm.cbProfile, "Default Profile")
            Assert.Equal("% Complete", oForm.cbProgressType.Text)
            Choose(oForm.cbProfile, "Status")
            Assert.Equal("Status Date", oForm.cbProgressType.Text)

            ' InputText types the new profile name into the input box, and is then cleared so
            ' later dialogs keep their own text.
            oDialogs.InputText = "Fresh"
            oForm.CreateNewProfileToolStripMenuItem.PerformClick()
            oDialogs.InputText = Nothing
            FillForm(oForm)
            ' With unsaved edits, answering Yes when switching saves them under the profile being
            ' left, "Fresh", and leaves "Status" unchanged.
            oDialogs.Answer = "Yes"
            Choose(oForm.cbProfile, "Default Profile")
            ' The null-conditional turns a missing "Fresh" into a failed comparison instead of an
            ' exception.
            Assert.Equal("-2", SettingsProfile.Read("Fresh")?.TARThresh)
            Assert.Equal("Status Date", SettingsProfile.Read("Status").ProgressType)

            oForm.txtThresh_Risk.Text = "9"
            ' Cancel aborts the switch, so both the selection and the unsaved threshold edit stay.
            oDialogs.Answer = "Cancel"
            Choose(oForm.cbProfile, "Status")
            Assert.Equal("Default Profile", oForm.cbProfile.Text)
            Assert.Equal("9", oForm.txtThresh_Risk.Text)
            oForm.Close()
        End Using
        Assert.Equal("Default Profile", SettingsProfile.LastUsedProfile)
    End Sub

    <Fact>
    Public Sub RenameProfile_KeepsTheOldNameUntilTheSettingsPassTheChecks()
        SaveSampleProfile("Second")
        Using oDialogs As New ModalDialogs
            oDialogs.InputText = "Renamed"
            Dim oForm = ShowSettings()
            ' An invalid threshold makes the rename fail its checks, so "Second" must still exist
            ' afterwards.
            oForm.txtThresh_Risk.Text = "many"
            oForm.RenameToolStripMenuItem.PerformClick()
            Assert.Contains("-- You must enter a threshold for the Tasks at Risk", oDialogs.AllText)
            Assert.NotNull(SettingsProfile.Read("Second"))
            oForm.txtThresh_Risk.Text = "3"
            oForm.RenameToolStripMenuItem.PerformClick()
            Assert.Equal("Renamed", oForm.cbProfile.Text)
            oForm.Close()
        End Using
        Assert.Null(SettingsProfile.Read("Second"))
        ' After the checks pass, the profile is stored only under the new name, with the corrected
        ' threshold.
        Assert.Equal("3", SettingsProfile.Read("Renamed").TARThresh)
    End Sub

    <Fact>
    Public Sub DeleteProfile_RemovesTheSelectedEntryAndSelectsDefault()
        SaveSampleProfile()
        SaveSampleProfile("Second")
        Using oDialogs As New ModalDialogs
            oDialogs.Answer = "Yes"
            Dim oForm = ShowSettings()
            ' The dialog opens on "Second", the profile saved last, so Delete acts on it.
            Assert.Equal("Second", oForm.cbProfile.Text)
            oForm.DeleteToolStripMenuItem.PerformClick()
            ' "Error Details" would come from an error dialog, so its absence shows that the
            ' delete raised no error.
            Assert.DoesNotContain("Error Details", oDialogs.AllText)
            Assert.Equal("Default Profile", oForm.cbProfile.Text)
            Assert.Equal(1, oForm.cbProfile.Items.Count)
            oForm.Close()
        End Using
        Assert.Null(SettingsProfile.Read("Second"))
        Assert.Equal("Default Profile", SettingsProfile.LastUsedProfile)
    End Sub
End Class
