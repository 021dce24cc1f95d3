' Holds one user's report settings profile, saved as an XML file named after the profile in the
' settings folder, with the choices for each report type also copied into the current user's
' registry. Most per-type options live in arrays with seven slots, one for each report type 0 to
' 6. Properties such as LastUsedTemplate, SortField and SortOrder read and write the slot picked
' by OptRptType, so OptRptType must be set before those are used. Read loads a profile by name, or
' by the name last stored through MakeDefault when no name is given. Save writes the registry
' options, the XML file and the default-profile name, and RetrieveReportOptions reads the registry
' options back into the arrays.
Imports System.IO
Imports System.Xml.Serialization
Imports Microsoft.Win32

Public Class SettingsProfile

    ''' <summary>
    ''' The trailing backslash matters because callers append a subkey name directly, so "Options"
    ''' becomes the Options key under this path and a profile named Alpha becomes the Alpha key.
    ''' </summary>
    Public Const REGISTRY_TR_BASEPATH As String = "Software\OBTEREL\TaskReview2024\"

#Region "Settings Profile Path"
    Public Shared ReadOnly Property LastUsedProfile As String
        Get
            ' Falls back to "Default Profile" when the Options key or its DefaultProfile value is
            ' missing or empty, because GetRegSetting treats an empty value as not found.
            Return RegistryManip.GetRegSetting(REGISTRY_TR_BASEPATH, "Options", "DefaultProfile", "Default Profile")
        End Get
    End Property
    Public Shared ReadOnly Property SettingsDir As String
        Get
            Return Path.Combine(Common.AppDataBasePath, "Settings Profiles")
        End Get
    End Property
#End Region

#Region "Properties"
#Region "Profiles"
    Public Property EditMode As Boolean
    Public Property CurrProfKey As String
#End Region
#Region "Default Options"
    ' Declared first so that it is written, and read back, before the template it picks a slot for.
    <XmlElement("OptRptType")> Public Property OptRptType As Integer
    <XmlElement("LastUsedTemplate")>
    Public Property LastUsedTemplate As String
        Get
            ' OptRptType is used as the array index, so a value outside 0 to 6 throws
            ' IndexOutOfRangeException here and in the other per-type properties below.
            Return Me.LastUsedTemplates(OptRptType)
        End Get
        Set(value As String)
            Me.LastUsedTemplates(OptRptType) = value
        End Set
    End Property

    ''' <summary>
    ''' New String(6) {} gives indices 0 to 6. The whole array is left out of the XML, which stores
    ''' only the current type's slot through LastUsedTemplate, while SaveReportOptions writes every
    ''' filled slot to the registry.
    ''' </summary>
    <XmlIgnore>
    Public Property LastUsedTemplates As String() = New String(6) {}
    <XmlElement("TemplateLoc")> Public Property TemplateLoc As String
    <XmlElement("SaveLoc")> Public Property SaveLoc As String
    <XmlElement("MSIDField")> Public Property MSIDField As String
    <XmlElement("TargetField")> Public Property TargetField As String
    <XmlElement("IPTField")> Public Property IPTField As String
    <XmlElement("FloatField")> Public Property FloatField As String
    <XmlElement("EmptyTextField")> Public Property EmptyTextField As String
    <XmlElement("EmptyNumberField")> Public Property EmptyNumberField As String
    <XmlElement("Threshold")> Public Property Threshold As String
    <XmlElement("CamPercField")> Public Property CamPercField As String
    <XmlElement("TARThresh")> Public Property TARThresh As String
    <XmlElement("ProgressType")> Public Property ProgressType As String
    <XmlElement("LADate")> Public Property LADate As String
    <XmlElement("OptSA")> Public Property OptSA As Integer

#End Region
#Region "Sorting"
    ' Handles the sort 2D array field
    <XmlIgnore>
    Public Property SortFields As Integer(,) = New Integer(6, 3) {}
    ''' <summary>
    ''' SortFields is 7 by 4: the row is OptRptType and the column is the sort level 0 to 3. For
    ''' example, with OptRptType 2, SortField(1) reads SortFields(2, 1).
    ''' </summary>
    <XmlElement("SortField")>
    Default Public Property SortField(CurrentSortOpt As Integer) As Integer
        Get
            Return SortFields(OptRptType, CurrentSortOpt)
        End Get
        Set(value As Integer)
            SortFields(OptRptType, CurrentSortOpt) = value
        End Set
    End Property

    ' Handles the sort 2D array field.
    <XmlIgnore>
    Public Property SortTypes As Integer(,) = New Integer(6, 3) {}
    Public Property SortType(CurrentSortOpt As Integer) As Integer
        Get
            Return SortTypes(OptRptType, CurrentSortOpt)
        End Get
        Set(value As Integer)
            SortTypes(OptRptType, CurrentSortOpt) = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the template and sort-field arrays, SortOrders is serialized whole, so the order for
    ''' every type is in the XML and not only the current one.
    ''' </summary>
    <XmlArray("SortOrders")>
    Public Property SortOrders As Integer() = New Integer(6) {}
    <XmlElement("SortOrder")>
    Public Property SortOrder As Integer
        Get
            Return SortOrders(OptRptType)
        End Get
        Set(value As Integer)
            SortOrders(OptRptType) = value
        End Set
    End Property

    ' TypeList Array field
    <XmlArray("SortFieldLists")>
    Public Property SortFieldLists As String() = New String(6) {}
    <XmlElement("SortFieldList")>
    Public Property SortFieldList As String
        Get
            Return SortFieldLists(OptRptType)
        End Get
        Set(value As String)
            SortFieldLists(OptRptType) = value
        End Set
    End Property

#End Region
#Region "Dlg Form"
    <XmlElement("SubDir")> Public Property SubDir As Boolean
    <XmlElement("LookIn")> Public Property LookIn As String
#End Region
    <XmlElement("ProfileName")> Public Property ProfileName As String
    Private _HasChanged As Boolean

#End Region


    ''' <summary>
    ''' Writes this profile's name where LastUsedProfile looks for it, so a later Read with no name
    ''' loads this profile.
    ''' </summary>
    Public Sub MakeDefault()
        RegistryManip.SaveRegSetting(REGISTRY_TR_BASEPATH, "Options", "DefaultProfile", Me.ProfileName)
    End Sub

    ''' <summary>
    ''' Returns Nothing rather than an empty profile when the XML file is missing, so callers must
    ''' check for Nothing; a malformed file throws from Deserialize.
    ''' </summary>
    Public Shared Function Read(Optional sProfileName As String = "") As SettingsProfile
        ' Set profile name to the default profile key if the passed in argument is empty
        If sProfileName = "" Then
            sProfileName = LastUsedProfile
        End If

        ' For example, a profile name of Alpha resolves to Alpha.xml inside SettingsDir.
        Dim ProfileFilePath = Path.Combine(SettingsDir, sProfileName & ".xml")
        If Not File.Exists(ProfileFilePath) Then
            'Since profile does not exist, we return nothing
            Read = Nothing
            Exit Function
        End If

        Dim deserializer = New XmlSerializer(GetType(SettingsProfile))
        Using reader As TextReader = New StreamReader(ProfileFilePath)

            Read = DirectCast(deserializer.Deserialize(reader), SettingsProfile)

        End Using

    End Function

    ''' <summary>
    ''' Writes profile as Xml
    ''' </summary>
    Public Sub Save()

        ' Save reporting options to the registry
        SaveReportOptions()

        'obtain the filename
        Dim ProfileFilePath = Path.Combine(SettingsDir, ProfileName & ".xml")

        ' Registry options are written before the file. FileMode.Create replaces an existing file
        ' of the same name, so saving under a new ProfileName makes a new file and leaves the old
        ' one in place.
        Dim Serializer = New XmlSerializer(GetType(SettingsProfile))

        'write the file 
        Dim stream As FileStream = File.Open(ProfileFilePath, FileMode.Create)
        Dim writer = New StreamWriter(stream)

        Serializer.Serialize(writer, Me)

        'set this as default profile
        MakeDefault()

        writer.Close()
        stream.Close()

    End Sub

    Public Function LADateIsValid() As Boolean
        'May be passed as hidden option (text only input will be marked green and change string
        ' "LastViewed/LastCurr" to "LastSaved"; here do not allow hidden option to 
        ' trigger error
        If OptRptType = ReportType.MilestoneRpt Or OptRptType = ReportType.LineRpt And OptSA <> BaselineSA.LastViewed Then
            Return True
        Else
            ' IsDate returns False for Nothing or an empty string, so an unset LADate fails
            ' validation here.
            Return IsDate(LADate)
        End If

    End Function

    '================Reporting Options====================================================
    ''' <summary>
    ''' Saves reporting options specific to the report type in the registry keys
    ''' </summary>
    ''' <remarks>Does not save the Line Activity Report options</remarks>
    Private Sub SaveReportOptions()

        ' The key is opened read-only only to test whether it exists. When the base path is
        ' missing, it is created together with the profile's own subkey, and each SaveRegSetting
        ' below also creates its key if needed.
        Dim oBaseKey As RegistryKey = Registry.CurrentUser.OpenSubKey(REGISTRY_TR_BASEPATH)
        If oBaseKey Is Nothing Then
            'Subkey doesn't exist; create a new one
            Registry.CurrentUser.CreateSubKey(REGISTRY_TR_BASEPATH & Me.ProfileName).Close()
        Else
            oBaseKey.Close()
        End If

        'Start saving settings to registry  
        With Me
            For n = 0 To 6

                ' Only slots that have a template are written, so unused report types leave no
                ' values behind. For n = 2 and lSortOpt = 1, the value names are 2Template,
                ' 2SortOrder, 2SortField1 and 2SortType1.
                If .LastUsedTemplates(n) <> "" Then
                    SaveRegSetting(REGISTRY_TR_BASEPATH, .ProfileName, n & "Template", .LastUsedTemplates(n))
                    SaveRegSetting(REGISTRY_TR_BASEPATH, .ProfileName, n & "SortOrder", .SortOrders(n))

                    For lSortOpt = 0 To 3
                        SaveRegSetting(REGISTRY_TR_BASEPATH, .ProfileName, n & "SortField" & lSortOpt, .SortFields(n, lSortOpt))
                        SaveRegSetting(REGISTRY_TR_BASEPATH, .ProfileName, n & "SortType" & lSortOpt, .SortTypes(n, lSortOpt))
                    Next

                End If

            Next

        End With

        MakeDefault()

    End Sub

    ''' <summary>
    ''' Retrieves reporting options
    ''' </summary>
    ''' <remarks> Does not apply to the Line Activity Report options</remarks>
    Public Sub RetrieveReportOptions()

        Dim n As Integer
        For n = 0 To 6

            ' Every slot from 0 to 6 is read, including any that Save skipped. A missing value
            ' gives an empty template and 0 for each number, because the not-found argument 0
            ' becomes the string "0" before CInt converts it.
            LastUsedTemplates(n) = GetRegSetting(REGISTRY_TR_BASEPATH, ProfileName, n & "Template")
            SortOrders(n) = CInt(GetRegSetting(REGISTRY_TR_BASEPATH, ProfileName, n & "SortOrder", 0))

            Dim lSortOpt As Integer
            For lSortOpt = 0 To 3
                SortFields(n, lSortOpt) = CInt(GetRegSetting(REGISTRY_TR_BASEPATH, ProfileName, n & "SortField" & lSortOpt, 0))
                SortTypes(n, lSortOpt) = CInt(GetRegSetting(REGISTRY_TR_BASEPATH, ProfileName, n & "SortType" & lSortOpt, 0))
            Next

        Next

    End Sub

    ''' <summary>
    ''' Copies every setting of a profile kept by an earlier version. Field names become field
    ''' constants through hostApp; templates and sort choices are copied for report types 0 to 6.
    ''' </summary>
    Public Sub InitializeFromOldProfile(ByVal oldProfile As ProfileData, ByVal hostApp As Object)
        ' The old profile's report type is kept here because the loop below overwrites
        ' .optRptType.
        Dim iReportType As Integer = oldProfile.optRptType

        With oldProfile
            ProfileName = .ProfileName
            TemplateLoc = .txtTemplateLoc
            SaveLoc = .txtSaveLoc
            MSIDField = SafeFieldNameToFieldConst(hostApp, .cbMSIDField)
            TargetField = SafeFieldNameToFieldConst(hostApp, .cbTargetField)
            IPTField = SafeFieldNameToFieldConst(hostApp, .cbIPTField)
            FloatField = SafeFieldNameToFieldConst(hostApp, .cbFloatField)
            EmptyTextField = SafeFieldNameToFieldConst(hostApp, .cbEmptyTextField)
            EmptyNumberField = SafeFieldNameToFieldConst(hostApp, .cbEmptyNumberField)
            CamPercField = SafeFieldNameToFieldConst(hostApp, .cbCAMPercField)
            ' A progress type of exactly "Status Date" is copied as text; any other value goes
            ' through the same field conversion as the other field names.
            If .cbProgressType = "Status Date" Then
                ProgressType = .cbProgressType
            Else
                ProgressType = SafeFieldNameToFieldConst(hostApp, .cbProgressType)
            End If
            Threshold = .txtThresh_Impact
            TARThresh = .txtThresh_Risk
            LADate = .txtLADate
            OptSA = .optSA
            LookIn = .txtLookIn
            SubDir = .chkSubDir

            For n = 0 To 6
                ' Each cb* value below is read after .optRptType has been changed, so the values
                ' are taken once for each report type rather than once overall.
                .optRptType = n
                LastUsedTemplates(n) = .cbTemplate
                SortOrders(n) = .cbSortOrder
                SortFieldLists(n) = .SortFieldList
                For lSortOpt = 0 To 3
                    SortFields(n, lSortOpt) = .cbSortField(lSortOpt)
                    SortTypes(n, lSortOpt) = .cbSortType(lSortOpt)
                Next
            Next
            ' Restores the old profile's type and copies it into this profile, so the per-type
            ' properties here point at the same slot.
            .optRptType = iReportType
        End With
        OptRptType = iReportType
    End Sub

End Class
