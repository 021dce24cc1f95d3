Imports Microsoft.Win32

Public Class ProfileTests
    Inherits TestBase

    <Fact>
    Public Sub SettingsProfile_SaveReadRetrieve_RoundTrips()
        ' Options changed on this object are seen by Read and in the registry only after the Save
        ' call that follows.
        Dim oSaved = SaveSampleProfile("Round Trip")
        oSaved.OptRptType = 3
        oSaved.LADate = "3/22/2024"
        oSaved.LastUsedTemplate = "Standard Columns"
        ' The default indexed property holds sort field 1; it and SortType(1) are checked after
        ' RetrieveReportOptions below.
        oSaved(1) = 4
        oSaved.SortType(1) = 3
        oSaved.SortOrder = 1
        oSaved.Save()

        Assert.Equal("Round Trip", SettingsProfile.LastUsedProfile)
        ' The template is stored under the profile's name, with the report type as a prefix on the
        ' value name, here 3 for OptRptType 3.
        Assert.Equal("Standard Columns", RegistryManip.GetRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Round Trip", "3Template"))
        Dim oRead = SettingsProfile.Read()
        Assert.Equal(Field("Text1"), oRead.IPTField)
        Assert.Equal(SaveDir, oRead.SaveLoc)
        Assert.Equal("3/22/2024", oRead.LADate)
        Assert.Equal(3, oRead.OptRptType)
        Assert.Equal("Standard Columns", oRead.LastUsedTemplate)
        oRead.RetrieveReportOptions()
        Assert.Equal("Standard Columns", oRead.LastUsedTemplate)
        ' Only report type 3 was given a template, so the entry for type 4 is empty.
        Assert.Equal("", oRead.LastUsedTemplates(4))
        Assert.Equal(4, oRead(1))
        Assert.Equal(3, oRead.SortType(1))
        Assert.Equal(1, oRead.SortOrder)
        ' Reading a profile that was never saved returns Nothing rather than defaults.
        Assert.Null(SettingsProfile.Read("No Such Profile"))
    End Sub

    <Fact>
    Public Sub ProfileData_Retrieve_ReadsAnOldProfileKey()
        Const sRoot As String = "Software\OBTEREL\TaskReview2020\Profiles"
        ' Writes keys in the older layout by hand, where per-type options carry the report type as
        ' a prefix, as in 5cbTemplate for type 5.
        RegistryManip.SaveRegSetting(sRoot, "\Old", "txtSVLoc", "C:\Charts")
        RegistryManip.SaveRegSetting(sRoot, "\Old", "cbIPTField", "Text1")
        RegistryManip.SaveRegSetting(sRoot, "\Old", "optRptType", 5)
        RegistryManip.SaveRegSetting(sRoot, "\Old", "5cbTemplate", "Standard Columns")
        RegistryManip.SaveRegSetting(sRoot, "\Old", "5cbSortfield2", 3)

        Dim oOld As New ProfileData With {.ProfileName = "Old"}
        oOld.Retrieve(sRoot)

        Assert.Equal("Text1", oOld.cbIPTField)
        Assert.Equal(5, oOld.optRptType)
        Assert.Equal("Standard Columns", oOld.cbTemplate)
        Assert.Equal(3, oOld.cbSortField(2))
        ' No txtLookIn value was written, yet it equals the txtSVLoc value.
        Assert.Equal("C:\Charts", oOld.txtLookIn)
        Assert.False(oOld.HasChanged)
        ' Assigning a save location with a trailing backslash stores it without one and marks the
        ' data as changed.
        oOld.txtSaveLoc = "C:\Charts\"
        Assert.Equal("C:\Charts", oOld.txtSaveLoc)
        Assert.True(oOld.HasChanged)
    End Sub

    <Fact>
    Public Sub ListViewColumnSorter_OrdersByType()
        Dim oA As New ListViewItem({"b", "1/15/2024", "10 bytes"})
        Dim oB As New ListViewItem({"A", "2/1/2023", "9 bytes"})
        Dim oBad As New ListViewItem({"c", "not a date", "x"})
        ' SortDataType chooses how cells compare: as dates, as numbers, or as plain text for any
        ' other value, which it stores as an empty string.
        Dim oSorter As New ListViewColumnSorter(1, SortOrder.Ascending) With {.SortDataType = "date"}
        Assert.True(oSorter.Compare(oA, oB) > 0)
        ' An unparsable date falls back to the text order: "1/15/2024" before "not a date".
        Assert.True(oSorter.Compare(oA, oBad) < 0)
        oSorter.SortColumn = 2
        oSorter.SortDataType = "NUMBER"
        ' As numbers, 10 exceeds 9, whereas a text comparison would put "10 bytes" first.
        Assert.True(oSorter.Compare(oA, oB) > 0)
        oSorter.SortColumn = 0
        oSorter.SortDataType = "other"
        Assert.Equal("", oSorter.SortDataType)
        Assert.True(oSorter.Compare(oA, oB) > 0)
        oSorter.SortOrder = SortOrder.Descending
        Assert.True(oSorter.Compare(oA, oB) < 0)
    End Sub
End Class
