''' <summary>
''' Holds one named report profile: file locations, field mappings, thresholds and per-report
''' template and sort choices, all read from the registry under a root path plus a backslash and the
''' profile name. The constructor only picks the profile name, from the stored default or "Default
''' Profile"; nothing is loaded until Retrieve runs. Per-report values live in arrays of seven
''' reports by four sort slots, and their properties index them by the current optRptType, so
''' changing optRptType switches which report's values those properties see. Setters for mapped
''' fields, thresholds and locations raise a changed flag when the new value differs ignoring case,
''' and RetrieveSettings clears it.
''' </summary>
Public Class ProfileData

    Private mvartxtTemplateLoc As String
    Private mvartxtSVLoc As String
    Private mvarcbMSIDField As String
    Private mvarcbTargetField As String
    Private mvarcbIPTField As String
    Private mvarcbFloatField As String
    Private mvarcbEmptyTextField As String
    Private mvarcbEmptyNumberField As String
    ''' <summary>
    ''' Both thresholds are kept as strings behind Integer properties. The registry default 0 is
    ''' stored as "0" and converted on each get and set.
    ''' </summary>
    Private mvartxtThreshold As String
    Private mvarcbCamPercField As String
    Private mvarfldTARThresh As String
    Private mvarcbProgressType As String
    'Local copies of report options  
    '  Option group 
    '=0      - Activity Assessment
    '=1      - Assumption Tracking Report
    '=2      - Task Deviation Report
    Private mvarfldLADate As String
    ''' <summary>
    ''' Chooses the slot of every per-report array that the properties use. The optRptType getter
    ''' reads -1 back as 0, and a value outside 0 to 6 is out of range for those arrays.
    ''' </summary>
    Private mvaroptRptType As Integer
    '  Summary/Exception Report Options 
    Private mvaroptSA As Integer
    '  For each report template (indexed 0 - 6)
    '  combo box containing selected template
    Private mvarcbTemplate(6) As String
    '  combos containing Sort fields
    Private mvarcbSortfield(6, 3) As Integer
    ''' <summary>
    ''' The second index is the sort slot, 0 to 3, passed as CurrentSortOpt to cbSortType and
    ''' cbSortField.
    ''' </summary>
    Private mvarcbSortType(6, 3) As Integer
    Private mvarcbsortOrder(6) As Integer
    Private mvarSortFieldList(6) As String

    Private mvarchkSubDir As Boolean
    Private mvarfldLookIn As String
    Private mvarProfileName As String
    ''' <summary>
    ''' The comparing setters set this flag and HasChanged reads it. Only RetrieveSettings resets
    ''' it, so a freshly retrieved profile starts unchanged.
    ''' </summary>
    Private EditMode As Boolean
    ''' <summary>
    ''' Registry subkey for the profile, made of a backslash plus the name. Only Retrieve sets it,
    ''' so calling a Retrieve* method on its own uses the key set last, and before the first
    ''' Retrieve it is Nothing.
    ''' </summary>
    Private sCurrProfKey As String

    ''' <summary>
    ''' Only chooses the profile name. Every setting stays empty until Retrieve is called with a
    ''' root path.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        Dim sDefaultProfile As String

        sDefaultProfile = GetRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "DefaultProfile", "")
        If sDefaultProfile = "" Then
            ProfileName = "Default Profile"
        Else
            ProfileName = sDefaultProfile
        End If

    End Sub
    ''' <summary>
    ''' Repeats the constructor's lookup so a caller can return to the stored default name after
    ''' switching profiles. Like the constructor, it loads no settings.
    ''' </summary>
    Public Sub GetDefault()

        Dim sDefaultProfile As String

        sDefaultProfile = GetRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "DefaultProfile", "")
        If sDefaultProfile = "" Then
            ProfileName = "Default Profile"
        Else
            ProfileName = sDefaultProfile
        End If

    End Sub
    ''' <summary>
    ''' The date in txtLADate is checked only when the report needs one. Milestone reports, and line
    ''' reports whose optSA is not LastViewed, pass without a date. For example, a line report with
    ''' optSA set to LastViewed and txtLADate of "abc" returns False.
    ''' </summary>
    Public Function LADateIsValid() As Boolean
        If (optRptType = ReportType.MilestoneRpt) Or (optRptType = ReportType.LineRpt And optSA <> BaselineSA.LastViewed) Then
            LADateIsValid = True
        Else
            LADateIsValid = IsDate(txtLADate)
        End If
    End Function

    ''' <summary>
    ''' Writes the current name as DefaultProfile, the value the constructor and GetDefault read
    ''' back.
    ''' </summary>
    Public Sub MakeDefault()

        SaveRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "DefaultProfile", ProfileName)

    End Sub

    ''' <summary>
    ''' The order matters. The key must be set first, and RetrieveSettings must run before
    ''' RetrieveExportOptions because that method uses the loaded save location as the default for
    ''' the look-in folder.
    ''' </summary>
    Public Sub Retrieve(ByVal sRootRegistry As String)
        sCurrProfKey = "\" + ProfileName
        RetrieveSettings(sRootRegistry)
        RetrieveReportOptions(sRootRegistry)
        RetrieveExportOptions(sRootRegistry)
    End Sub
    Public Sub RetrieveExportOptions(ByVal sRootRegistry As String)
        'Retrieve the last used options settings

        mvarfldLookIn = GetRegSetting(sRootRegistry, sCurrProfKey, "fldLookIn", mvartxtSVLoc)
        ' A missing value gives 0, which converts to False.
        mvarchkSubDir = GetRegSetting(sRootRegistry, sCurrProfKey, "chkSubDir", 0)

    End Sub
    Public Sub RetrieveReportOptions(ByVal sRootRegistry As String)
        Dim rpt As Integer
        Dim sortid As Integer
        'Retrieve the last used options settings
        mvarfldLADate = GetRegSetting(sRootRegistry, sCurrProfKey, "fldLADate", "")
        mvaroptRptType = GetRegSetting(sRootRegistry, sCurrProfKey, "optRptType", 0)
        mvaroptSA = GetRegSetting(sRootRegistry, sCurrProfKey, "optSA", 0)
        ' Value names carry the report index in front, so report 2, slot 1 reads "2cbSortfield1"
        ' and "2cbSortType1". A missing value falls back to 0 or an empty string.
        For rpt = 0 To 6 'Max number of report templates
            For sortid = 0 To 3
                mvarcbSortfield(rpt, sortid) = GetRegSetting(sRootRegistry, sCurrProfKey, CStr(rpt) & "cbSortfield" & CStr(sortid), 0)
                mvarcbSortType(rpt, sortid) = GetRegSetting(sRootRegistry, sCurrProfKey, CStr(rpt) & "cbSortType" & CStr(sortid), 0)

            Next sortid
            mvarcbTemplate(rpt) = GetRegSetting(sRootRegistry, sCurrProfKey, CStr(rpt) & "cbTemplate", "")
            mvarcbsortOrder(rpt) = GetRegSetting(sRootRegistry, sCurrProfKey, CStr(rpt) & "cbsortOrder", 0)
            mvarSortFieldList(rpt) = GetRegSetting(sRootRegistry, sCurrProfKey, CStr(rpt) & "SortFieldList", "")
        Next rpt

    End Sub
    ''' <summary>
    ''' Defaults are the Templates folder under the path GetProgFiles returns and the user's
    ''' Documents folder. The method ends by clearing EditMode so the values just loaded do not
    ''' count as edits.
    ''' </summary>
    Public Sub RetrieveSettings(ByVal sRootRegistry As String)
        '=========================================================
        ' I/O Options
        '=========================================================

        ' Get File location for the template file system
        mvartxtTemplateLoc = GetRegSetting(sRootRegistry, sCurrProfKey, "txtTemplateLoc", GetProgFiles() & "\OBTEREL Tools\Task Review 2024\Templates")
        ' Get File location for Output file system
        mvartxtSVLoc = GetRegSetting(sRootRegistry, sCurrProfKey, "txtSVLoc", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        'Retrieve settings from registry.
        '=========================================================
        ' Field mapping options
        '=========================================================
        mvarcbMSIDField = GetRegSetting(sRootRegistry, sCurrProfKey, "cbMSIDField", "")
        mvarcbTargetField = GetRegSetting(sRootRegistry, sCurrProfKey, "cbTargetField", "")
        mvarcbIPTField = GetRegSetting(sRootRegistry, sCurrProfKey, "cbIPTField", "")
        mvarcbFloatField = GetRegSetting(sRootRegistry, sCurrProfKey, "cbFloatField", "")
        mvarcbEmptyTextField = GetRegSetting(sRootRegistry, sCurrProfKey, "cbEmptyTextField", "")
        mvarcbEmptyNumberField = GetRegSetting(sRootRegistry, sCurrProfKey, "cbEmptyNumberField", "")
        ' The threshold defaults are numeric 0, which become the string "0" in these string
        ' fields.
        mvartxtThreshold = GetRegSetting(sRootRegistry, sCurrProfKey, "txtThreshold", 0)
        mvarcbCamPercField = GetRegSetting(sRootRegistry, sCurrProfKey, "cbCAMPercField", "")
        mvarfldTARThresh = GetRegSetting(sRootRegistry, sCurrProfKey, "fldTARThresh", 0)
        mvarcbProgressType = GetRegSetting(sRootRegistry, sCurrProfKey, "cbProgressType", "")
        '=========================================================
        EditMode = False

    End Sub
    Public Property ProfileName() As String

        Get
            ProfileName = mvarProfileName
        End Get

        Set(ByVal Value As String)
            mvarProfileName = Value
        End Set
    End Property
    ''' <summary>
    ''' True after any comparing setter received a value that differs from the stored one ignoring
    ''' case. The sort, template, optSA, date, look-in and subfolder setters never set it.
    ''' </summary>
    Public ReadOnly Property HasChanged() As Boolean
        Get
            HasChanged = EditMode
        End Get

    End Property
    ''' <summary>
    ''' Reads and writes the slot for the current optRptType, so set optRptType before using this
    ''' property.
    ''' </summary>
    Public Property SortFieldList() As String

        Get
            SortFieldList = mvarSortFieldList(optRptType)
        End Get

        Set(ByVal Value As String)
            mvarSortFieldList(optRptType) = Value
        End Set
    End Property

    Public Property cbProgressType() As String

        Get
            cbProgressType = mvarcbProgressType
        End Get

        Set(ByVal Value As String)
            ' The compare ignores case: changing "Duration" to "duration" stores the new text but
            ' leaves HasChanged as it was.
            If StrComp(Value, mvarcbProgressType, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarcbProgressType = Value
        End Set
    End Property

    Public Property cbSortOrder() As Integer

        Get
            ' Like the other per-report properties, this indexes by optRptType, so the same call
            ' returns different values after optRptType changes.
            cbSortOrder = mvarcbsortOrder(optRptType)
        End Get

        Set(ByVal Value As Integer)
            mvarcbsortOrder(optRptType) = Value
        End Set
    End Property
    ''' <summary>
    ''' Default property, so profile(i) returns the sort type for slot i of the current report. i
    ''' must be 0 to 3.
    ''' </summary>
    Default Public Property cbSortType(ByVal CurrentSortOpt As Integer) As Integer

        Get
            cbSortType = mvarcbSortType(optRptType, CurrentSortOpt)
        End Get

        Set(ByVal Value As Integer)
            mvarcbSortType(optRptType, CurrentSortOpt) = Value
        End Set
    End Property
    Public Property cbTemplate() As String

        Get
            cbTemplate = mvarcbTemplate(optRptType)
        End Get

        Set(ByVal Value As String)
            mvarcbTemplate(optRptType) = Value
        End Set
    End Property
    ''' <summary>
    ''' Same two-index lookup as cbSortType, but into the sort-field array. CurrentSortOpt must be 0
    ''' to 3.
    ''' </summary>
    Public Property cbSortField(ByVal CurrentSortOpt As Integer) As Integer

        Get
            cbSortField = mvarcbSortfield(optRptType, CurrentSortOpt)
        End Get

        Set(ByVal Value As Integer)
            mvarcbSortfield(optRptType, CurrentSortOpt) = Value
        End Set
    End Property
    Public Property optSA() As Integer

        Get
            optSA = mvaroptSA
        End Get

        Set(ByVal Value As Integer)
            mvaroptSA = Value
        End Set
    End Property
    Public Property optRptType() As Integer

        Get
            ' Stores 0 in place of -1, so that value never reaches the per-report array indexing.
            If mvaroptRptType = -1 Then
                mvaroptRptType = 0
            End If
            optRptType = mvaroptRptType
        End Get

        Set(ByVal Value As Integer)
            mvaroptRptType = Value
        End Set
    End Property
    Public Property txtLADate() As String

        Get
            txtLADate = mvarfldLADate
        End Get

        Set(ByVal Value As String)
            mvarfldLADate = Value
        End Set
    End Property

    ''' <summary>
    ''' The Integer and the stored string are compared as text, so setting 5 when "5" is stored
    ''' counts as no change.
    ''' </summary>
    Public Property txtThresh_Risk() As Integer

        Get
            txtThresh_Risk = mvarfldTARThresh
        End Get

        Set(ByVal Value As Integer)
            If StrComp(Value, mvarfldTARThresh, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarfldTARThresh = Value
        End Set
    End Property
    Public Property cbCAMPercField() As String

        Get
            cbCAMPercField = mvarcbCamPercField
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, mvarcbCamPercField, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarcbCamPercField = Value
        End Set
    End Property
    Public Property txtThresh_Impact() As Integer

        Get
            txtThresh_Impact = mvartxtThreshold
        End Get

        Set(ByVal Value As Integer)
            If StrComp(Value, mvartxtThreshold, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvartxtThreshold = Value
        End Set
    End Property
    Public Property cbEmptyNumberField() As String

        Get
            cbEmptyNumberField = mvarcbEmptyNumberField
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, mvarcbEmptyNumberField, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarcbEmptyNumberField = Value
        End Set
    End Property
    Public Property cbEmptyTextField() As String

        Get
            cbEmptyTextField = mvarcbEmptyTextField
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, mvarcbEmptyTextField, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarcbEmptyTextField = Value
        End Set
    End Property
    Public Property cbFloatField() As String

        Get
            cbFloatField = mvarcbFloatField
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, mvarcbFloatField, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarcbFloatField = Value
        End Set
    End Property
    Public Property cbIPTField() As String

        Get
            cbIPTField = mvarcbIPTField
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, mvarcbIPTField, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarcbIPTField = Value
        End Set
    End Property
    Public Property cbTargetField() As String

        Get
            cbTargetField = mvarcbTargetField
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, mvarcbTargetField, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarcbTargetField = Value
        End Set
    End Property
    Public Property cbMSIDField() As String

        Get
            cbMSIDField = mvarcbMSIDField
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, mvarcbMSIDField, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvarcbMSIDField = Value
        End Set
    End Property

    Public Property txtSaveLoc() As String

        Get
            txtSaveLoc = mvartxtSVLoc
        End Get

        Set(ByVal Value As String)
            ' The compare runs before the trailing separator is removed. Setting "C:\Out\" when
            ' "C:\Out" is stored still marks the profile changed.
            If StrComp(Value, mvartxtSVLoc, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvartxtSVLoc = Value
            ' Drops one trailing backslash or slash: "C:\Out\" is stored as "C:\Out", while
            ' "C:\Out\\" keeps one backslash. An empty value has no last character and is left as
            ' it is.
            Select Case Right(mvartxtSVLoc, 1)
                Case "\", "/"
                    mvartxtSVLoc = Left(mvartxtSVLoc, Len(mvartxtSVLoc) - 1)
            End Select
        End Set
    End Property
    Public Property txtTemplateLoc() As String

        Get
            txtTemplateLoc = mvartxtTemplateLoc
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, mvartxtTemplateLoc, CompareMethod.Text) <> 0 Then
                EditMode = True
            End If
            mvartxtTemplateLoc = Value
            ' Applies the same single trailing-separator trim as txtSaveLoc, after the change
            ' check.
            Select Case Right(mvartxtTemplateLoc, 1)
                Case "\", "/"
                    mvartxtTemplateLoc = Left(mvartxtTemplateLoc, Len(mvartxtTemplateLoc) - 1)
            End Select

        End Set
    End Property
    ''' <summary>
    ''' When read from the registry, this folder defaults to the save location loaded by
    ''' RetrieveSettings.
    ''' </summary>
    Public Property txtLookIn() As String

        Get
            txtLookIn = mvarfldLookIn
        End Get

        Set(ByVal Value As String)
            ' Unlike the location setters, this keeps any trailing separator and does not mark the
            ' profile changed.
            mvarfldLookIn = Value
        End Set
    End Property
    Public Property chkSubDir() As Boolean

        Get
            chkSubDir = mvarchkSubDir
        End Get

        Set(ByVal Value As Boolean)
            ' Plain assignment with no change tracking; the registry value loaded into it converts
            ' 0 to False.
            mvarchkSubDir = Value
        End Set
    End Property

End Class
