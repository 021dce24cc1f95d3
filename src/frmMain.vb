' Main form of a Microsoft Project add-in that turns the tasks of one IPT into a chart built from
' a Milestones template. On load it reads the last used settings profile and restores the form
' from it: the checked report type, the list of .MTP templates, the sort choices and the
' look-ahead date. It also checks that Milestones is registered on the machine. Picking a report
' type or profile writes the choice back to the profile at once, and reading a template fills the
' shared vColumns table that maps each chart column to a Project field. btnRun_Click checks the
' inputs and saves them, copies the profile into shared globals, prepares the project display and
' filters it. It then writes one chart row per selected task, sorts the rows, saves the chart and
' undoes the display changes. Many values pass between routines through module-level globals such
' as objProject, vColumns and sMilesTemplate, so the order of calls matters: vColumns must be
' filled before Field_Defined or the row loop read it.
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmMain
    Public AppInstance As Object 'AddinExpress.MSO.ADXAddinModule
    ''' <summary>
    ''' Name of the help PDF, which is looked for in the same folder as the add-in assembly.
    ''' </summary>
    Private Const USERGUIDEFILENAME As String = "Task Review 2024 Help Documentation.pdf"
    ''' <summary>
    ''' Set True by Load_FormMain_Settings once the profile list is loaded, and set back to False by
    ''' the next Activated event.
    ''' </summary>
    Private bFromLoad As Boolean
    ''' <summary>
    ''' Shared by all instances of the form; inside SetGlobals the parameter with the same name
    ''' hides it.
    ''' </summary>
    Public Shared settingsProfile As SettingsProfile

    Public Sub New()
        InitializeComponent()
        ' btnRun has no Handles clause, so its click handler is attached here, after
        ' InitializeComponent has created the button.
        AddHandler btnRun.Click, AddressOf btnRun_Click
    End Sub

    ''' <summary>
    ''' Reads the chosen template's columns into the sort combos and the profile without running a
    ''' report. The button stays disabled during the Milestones round trip so a second click cannot
    ''' start another one, and both the normal path and the error path enable it again.
    ''' </summary>
    Private Sub btnRefreshTempCols_Click() Handles btnRefreshTempCols.Click
        Dim sMsg As String

10:     On Error GoTo ErrHandler

20:     btnRefreshTempCols.Enabled = False

30:     Dim settings As SettingsProfile = SettingsProfile.Read(SettingsProfile.LastUsedProfile)
40:     settings.RetrieveReportOptions()

50:     If cbTemplate.Text = "Please Select the Template to Use" Then
60:         sMsg = "You must select a template file to use for the report"
            ' The placeholder is item 0 of the list built by Populate_Template_Options, so
            ' matching its text means no template was chosen.
            Call ShowMessage(sMsg)
70:     Else
80:         sMilesTemplate = settings.TemplateLoc & "\" & cbTemplate.Text & ".MTP"
90:         sReportName = cbTemplate.Text

100:        If Not IO.File.Exists(sMilesTemplate) Then
110:            sMsg = "Cannot find Milestone template " & sMilesTemplate
                ' A missing file stops here, so GetandCheck_Template_Fields is never asked to open
                ' a path that does not exist; the two globals are set first because it reads
                ' sMilesTemplate.
                Call ShowMessage(sMsg)
120:        Else
130:            Call GetandCheck_Template_Fields(settings)
140:        End If

150:    End If

160:    System.Windows.Forms.Application.DoEvents()
170:    If Not btnRefreshTempCols.IsDisposed Then
            ' DoEvents lets pending messages run, and one of them may close the form, so the
            ' button is only touched if it still exists.
            btnRefreshTempCols.Enabled = True
        End If

180:    On Error GoTo 0
190:    Exit Sub

' Any error in the steps above lands here, and Erl gives ShowError the label of the statement that
' failed.
ErrHandler:

200:    btnRefreshTempCols.Enabled = True
210:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "btnRefreshTempCols_Click", "frmMain", "")
        Exit Sub


    End Sub


    ''' <summary>
    ''' Returns the report type stored in the Tag of the checked radio button in grpReportType, or
    ''' -1 when none is checked. A checked button whose Tag is "0" stands for a group of
    ''' sub-options, and the result is then taken from rbtnStatDate or rbtnIncLA. For example, if
    ''' that button is checked and rbtnIncLA has Tag "2", the result is 2. If neither sub-option is
    ''' checked, the result stays -1 and btnRun_Click asks for a report type.
    ''' </summary>
    Private Function GetSelectedReport() As Integer
        Dim ctlRadioButton As RadioButton
        Dim ctlControl As Control = Nothing

        GetSelectedReport = -1
        For Each ctlControl In grpReportType.Controls
            ' Only controls whose names start with rbtn are cast, so labels or other controls in
            ' the group never reach the RadioButton cast.
            If Microsoft.VisualBasic.Left(ctlControl.Name, 4) = "rbtn" Then
                ctlRadioButton = CType(ctlControl, RadioButton)
                If ctlRadioButton.Checked = True Then
                    If ctlRadioButton.Tag = "0" Then
                        If rbtnStatDate.Checked Then
                            ' The Tag strings become Integer through implicit conversion, so a
                            ' non-numeric Tag raises a conversion error.
                            GetSelectedReport = rbtnStatDate.Tag
                        ElseIf rbtnIncLA.Checked Then
                            GetSelectedReport = rbtnIncLA.Tag
                        End If
                    Else
                        GetSelectedReport = ctlRadioButton.Tag
                    End If
                End If
            End If
        Next ctlControl

    End Function
    ''' <summary>
    ''' Copies the profile into the shared globals that the report routines read. Each field setting
    ''' is a Project field constant and is kept twice: as a numeric ID for GetField and SetField,
    ''' and as a field name through SafeFieldConstToFieldName. objProject must already be set
    ''' because the name lookup goes through it.
    ''' </summary>
    Private Sub SetGlobals(ByRef settingsProfile As SettingsProfile)

        'sets global variables based on settings stored through OBTEREL.Settings
        sIPTField = SafeFieldConstToFieldName(objProject, settingsProfile.IPTField)
        sTargetField = SafeFieldConstToFieldName(objProject, settingsProfile.TargetField)
        sMSIDField = SafeFieldConstToFieldName(objProject, settingsProfile.MSIDField)
        iIPTFieldID = CLng(settingsProfile.IPTField)
        iMSIDFieldID = CLng(settingsProfile.MSIDField)
        iCAMPercFieldID = CLng(settingsProfile.CamPercField)
        sCAMPercField = SafeFieldConstToFieldName(objProject, settingsProfile.CamPercField)
        iEmptyTextFieldID = CLng(settingsProfile.EmptyTextField)
        sEmptyTextField = SafeFieldConstToFieldName(objProject, settingsProfile.EmptyTextField)
        iEmptyNumberFieldID = CLng(settingsProfile.EmptyNumberField)
        sEmptyNumberField = SafeFieldConstToFieldName(objProject, settingsProfile.EmptyNumberField)
        iFloatFieldID = CLng(settingsProfile.FloatField)
        sFloatField = SafeFieldConstToFieldName(objProject, settingsProfile.FloatField)
        sSaveLocation = settingsProfile.SaveLoc
        sTARThresh = settingsProfile.TARThresh
        sPMThreshold = settingsProfile.Threshold
        sLADate = settingsProfile.LADate
        ' ProgressType holds either the literal "Status Date" or a field constant. The literal is
        ' kept as it is because GetProgress tests for that exact text; a constant becomes a field
        ' name, which GetProgress later turns back into a constant.
        If settingsProfile.ProgressType = "Status Date" Then
            sProgressType = settingsProfile.ProgressType
        Else
            sProgressType = SafeFieldConstToFieldName(objProject, settingsProfile.ProgressType)
        End If
        sTemplateLocation = settingsProfile.TemplateLoc
    End Sub
    ''' <summary>
    ''' Fires on every keystroke; the captions show the typed date only once IsDate accepts the
    ''' text.
    ''' </summary>
    Private Sub txtLADate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLADate.TextChanged

        UpdateDateControlText()

    End Sub
    ''' <summary>
    ''' Rewrites the captions of the date-dependent radio buttons from the active project's status
    ''' date (shown as M/d/yy) and the look-ahead text box. With no open project, NA takes the place
    ''' of the status date. While the text box holds something IsDate rejects, the xx/xx/xxxx
    ''' placeholder takes the place of the look-ahead date.
    ''' </summary>
    Private Sub UpdateDateControlText()
        Dim sLADate As String

10:     On Error GoTo ErrHandler

        ' update date labels for control radiobuttons
20:     If objProject.Projects.Count > 0 Then
30:         rbtnStatDate.Text = "From Status Date of " & Format(objProject.ActiveProject.StatusDate, "M/d/yy")
40:     Else
50:         rbtnStatDate.Text = "From Status Date of NA"
60:     End If

        ' The look-ahead text is shown exactly as typed, not reformatted, so the captions match
        ' what the user entered.
        sLADate = txtLADate.Text
70:     If IsDate(sLADate) Then
80:         rbtnIncLA.Text = "Include Look Ahead to " & sLADate
90:         rbtnInterfaces.Text = "Interfaces to " & sLADate
100:        rbtnCompActs.Text = "Completed Activities from " & sLADate
110:        If objProject.Projects.Count > 0 Then
120:            rbtnLookAhead.Text = "Look Ahead from Status Date of " & Format(objProject.ActiveProject.StatusDate, "M/d/yy") & " to " & sLADate
130:        Else
140:            rbtnLookAhead.Text = "Look Ahead from Status Date of NA to " & sLADate
150:        End If
160:    Else
170:        rbtnIncLA.Text = "Include Look Ahead to xx/xx/xxxx"
180:        rbtnInterfaces.Text = "Interfaces to xx/xx/xxxx"
190:        rbtnCompActs.Text = "Completed Activities from xx/xx/xxxx"
200:        If objProject.Projects.Count > 0 Then
210:            rbtnLookAhead.Text = "Look Ahead from Status Date of " & Format(objProject.ActiveProject.StatusDate, "M/d/yy") & " to xx/xx/xxxx"
220:        Else
230:            rbtnLookAhead.Text = "Look Ahead from Status Date of NA to xx/xx/xxxx"
240:        End If
250:    End If
260:    On Error GoTo 0

270:    Exit Sub

ErrHandler:

280:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "UpdateDateControlText", "frmMain", "")


        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs on every activation of the form. If objProject is not yet set, it is bound to the
    ''' running Project instance; if Project is not running, GetActiveObject raises an error and the
    ''' handler reports it.
    ''' </summary>
    Private Sub Form_Activate() Handles MyBase.Activated

10:     On Error GoTo ErrHandler

20:     If objProject Is Nothing Then
            ' GetActiveObject comes from the imported Marshal class and returns the instance
            ' registered as active under that ProgID.
            objProject = GetActiveObject("MSProject.Application")
        End If

30:     If bFromLoad Then
40:         bFromLoad = False

50:     End If

70:     On Error GoTo 0

80:     Exit Sub

ErrHandler:

90:     Call ShowError(Erl, Err.Number & "-" & Err.Description, "Form_Activate", "frmMain", "")

    End Sub

    ''' <summary>
    ''' Creates the settings folder and the per-user registry keys on first run, so later reads and
    ''' writes have a place to go. CreateSubKey opens a key that already exists instead of failing,
    ''' so building the chain one level at a time also works when part of it exists.
    ''' </summary>
    Private Sub CheckDefaultLocations()
        'create settings directory if it does not exist
        If Not Directory.Exists(SettingsProfile.SettingsDir) Then Directory.CreateDirectory(SettingsProfile.SettingsDir)

        'create user's registry key values
        If Registry.CurrentUser.OpenSubKey(SettingsProfile.REGISTRY_TR_BASEPATH) Is Nothing Then Registry.CurrentUser.CreateSubKey("Software\OBTEREL").CreateSubKey("TaskReview2024").CreateSubKey("Options")
    End Sub


    ''' <summary>
    ''' objProject must already be set when the form loads, because Load runs before the first
    ''' Activated event. The edit-mode check comes first because Project cannot be worked with while
    ''' in edit mode. When either check fails, only btnRun is disabled and the saved settings still
    ''' load. The update menu item is enabled only when sUpdatePage is not empty.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

10:     On Error GoTo ErrHandler

20:     GetCustomDocPropOnStartup = True

30:     CheckDefaultLocations()

40:     If InEditMode() Then
50:         Call ShowMessage("This tool cannot be utilized while Microsoft project is in edit mode.")
60:         btnRun.Enabled = False
70:     ElseIf objProject.ActiveProject.Tasks.Count < 1 Then
80:         Call ShowMessage("This tool cannot be utilized without a valid schedule loaded.")
90:         btnRun.Enabled = False
100:    Else
110:        btnRun.Enabled = True
120:    End If

130:    Call Load_FormMain_Settings()

140:    DownloadUpdateToolStripMenuItem.Enabled = sUpdatePage <> ""

150:    Refresh()

160:    Exit Sub

ErrHandler:

170:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "Form_Load", "frmMain", "")

    End Sub

    ''' <summary>
    ''' Restores the form from the last used profile: the profile list, the look-ahead date, the
    ''' checked report type, the template list and the sort choices. It then checks the Milestones
    ''' registration and refreshes the captions. It runs on load and whenever the profile combo
    ''' changes. With no profile it exits before touching any control. Default buffer values 2, 4, 6
    ''' and 7 are written to the registry only for entries that are missing, so values already set
    ''' are kept.
    ''' </summary>
    Sub Load_FormMain_Settings()

10:     On Error GoTo ErrHandler

20:     Dim ctlControl As Control = Nothing
30:     Dim ctlRadioButton As RadioButton

40:     Dim settings As SettingsProfile = SettingsProfile.Read(SettingsProfile.LastUsedProfile)
50:     If settings Is Nothing Then Exit Sub
60:     settings.RetrieveReportOptions()

70:     LoadProfiles(Me)

        ' this will prevent both calling code and handlers from calling settingProfile routine 
        ' when in fact the changed char is the one that just occured
80:     bFromLoad = True

        'make sure there is a 0 - 10, 10 - 20, 20 - 30, 30+ registry entries
90:     If RegistryManip.GetRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "0to10MonthBuffer", "") = "" _
            Then RegistryManip.SaveRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "0to10MonthBuffer", 2)
100:    If RegistryManip.GetRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "10to20MonthBuffer", "") = "" _
            Then RegistryManip.SaveRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "10to20MonthBuffer", 4)
110:    If RegistryManip.GetRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "20to30MonthBuffer", "") = "" _
            Then RegistryManip.SaveRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "20to30MonthBuffer", 6)
120:    If RegistryManip.GetRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "30plusMonthBuffer", "") = "" _
            Then RegistryManip.SaveRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "30plusMonthBuffer", 7)

130:    sLADate = settings.LADate
140:    If IsDate(sLADate) Then
150:        txtLADate.Text = sLADate
160:    Else
170:        txtLADate.Text = ""
180:    End If

190:    iOptRptType = settings.OptRptType
200:    For Each ctlControl In grpReportType.Controls.Cast(Of Control)().Concat(grpSubSlippedAct.Controls.Cast(Of Control)())
210:        If Microsoft.VisualBasic.Left(ctlControl.Name, 4) = "rbtn" Then

                ' Every radio button whose Tag equals the saved type gets checked. Checking it
                ' fires its CheckedChanged handler, which calls SetReportType, so the profile is
                ' saved again while the form loads.
                If CInt(ctlControl.Tag) = settings.OptRptType Then
                    ' Worked case: if the saved type equals rbtnIncLA's Tag, rbtnSlippedActs is
                    ' checked first. Its handler enables the sub-group and checks rbtnStatDate,
                    ' and the next statement then checks rbtnIncLA, which clears rbtnStatDate.
                    If ctlControl.Parent Is grpSubSlippedAct Then rbtnSlippedActs.Checked = True
220:                ctlRadioButton = CType(ctlControl, RadioButton)
230:                ctlRadioButton.Checked = True
240:            End If
250:        End If
        Next ctlControl
        'get the template options and previously selected items in this template

260:    Call Populate_Template_Options(settings)


270:    If Not isMilesProInstalled() Then
280:        Call ShowMessage("Milestones Professional was not detected. Milestones must be installed to create charts.")
290:        bMilesInstalled = False
300:    Else
310:        bMilesInstalled = True
320:        If sMilesVersion = "TOO OLD" Then
330:            Call ShowMessage("Milestones Professional version 2006 or later is required.")
340:            bMilesInstalled = False
350:        End If

360:    End If

370:    UpdateDateControlText()
380:    Exit Sub
ErrHandler:

390:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "Load_FormMain_Settings", "frmMain", "")
    End Sub

    ''' <summary>
    ''' Looks through the class registrations under HKLM\Software\Classes. A key named Milestones
    ''' marks the program as installed. Separately, the last listed file extension met during
    ''' enumeration becomes sMilesVersion, so if both .mlp and .mlj exist, whichever comes later
    ''' wins. btnRun_Click appends that extension to the chart's file name.
    ''' </summary>
    Private Function isMilesProInstalled() As Boolean
        Dim oRegKey As RegistryKey
        oRegKey = Registry.LocalMachine.OpenSubKey("Software\Classes")
        isMilesProInstalled = False
        ' NA means no listed extension has been seen yet; the check after the loop relies on this.
        sMilesVersion = "NA"
        For Each sKey As String In oRegKey.GetSubKeyNames()
            If sKey = "Milestones" Then isMilesProInstalled = True
            ' The key is compared in lower case, so ".MLP" also matches and is stored as ".mlp".
            Select Case sKey.ToLower
                Case ".mlp"
                    sMilesVersion = sKey.ToLower
                Case ".mlj"
                    sMilesVersion = sKey.ToLower
                Case ".mlh"
                    sMilesVersion = sKey.ToLower
                Case ".mlg"
                    sMilesVersion = sKey.ToLower
                Case ".mlf"
                    sMilesVersion = sKey.ToLower
                Case ".mle"
                    sMilesVersion = sKey.ToLower
                Case ".mld"
                    sMilesVersion = sKey.ToLower
                Case ".mlb"
                    sMilesVersion = sKey.ToLower
            End Select
        Next
        ' A ProgID with none of the listed extensions counts as installed but too old, and the
        ' caller reports it so.
        If isMilesProInstalled And sMilesVersion = "NA" Then
            sMilesVersion = "TOO OLD"
        End If
    End Function
    ''' <summary>
    ''' Fills cbTemplate with the base names of the .MTP files in profile.TemplateLoc and reselects
    ''' the last used template, falling back to the placeholder. Dir with a folder and no pattern
    ''' returns every file, and each later Dir() call returns the next one until it returns "". If
    ''' the folder does not exist, the template list is left as it was. The three sort-field combos
    ''' are then filled from profile.SortFieldList with the saved indexes selected, or set to None
    ''' when no list is saved.
    ''' </summary>
    Sub Populate_Template_Options(ByRef profile As SettingsProfile)

        Dim sTemplateDir As String
        Dim sTemplateFile As String
        ' Holds the saved template name first, then each saved sort index as text; an index beyond
        ' the item count raises an error that the handler reports.
        Dim sSavedValue As String
        ' Caret-separated labels saved by GetandCheck_Template_Fields, for example "None^1: Task
        ' Name^2: Start". Each combo gets every label, with ItemData equal to the label's
        ' position, so "2: Start" carries 2, which is its chart column number.
        Dim sFieldNameList As String
        Dim vFieldList As Object
        Dim iFieldCount As Integer
        Dim iField As Integer
        Dim iSelected As Integer
        ' The sort-field and sort-type combos are looked up by the names cbSortField1 to 3 and
        ' cbSortType1 to 3 in grpTemplateOpts, so both names and count must match the designer.
        Dim ctlCombo As ComboBox
        Dim ctlComboType As ComboBox
        ' The saved sort-type index for each sort field; an empty value selects item 0.
        Dim sSavedType As String

100:    On Error GoTo ErrHandler

110:    sTemplateDir = profile.TemplateLoc

120:    If Directory.Exists(sTemplateDir) Then
            'find the first .mtp file in the template directory if there is one
130:        sTemplateFile = Dir(sTemplateDir & "\")

            'clear the templates combo box and del all templates
140:        cbTemplate.Items.Clear()
150:        cbTemplate.Items.Add("Please Select the Template to Use")

            'loop through the directory for .mtp files
160:        Do While sTemplateFile <> ""
                iSelected = 0
170:            If UCase(Microsoft.VisualBasic.Right(sTemplateFile, 4)) = ".MTP" Then
                    'cut off the .mtp ending and add it to the list

180:                cbTemplate.Items.Add(Replace(Microsoft.VisualBasic.Left(sTemplateFile, Len(sTemplateFile) - 4), sTemplateDir, ""))
190:            End If
                'get the next template
200:            sTemplateFile = Dir()
            Loop

            'set combo box to default
210:        cbTemplate.Text = "Please Select the Template to Use"

            'select the saved template if it is there
220:        sSavedValue = profile.LastUsedTemplate
230:        On Error GoTo defTemp
240:        If sSavedValue <> "" Then
250:            cbTemplate.Text = sSavedValue
260:            GoTo savedTempSelected
            End If
            'if the last saved template is no longer there, select the default option
defTemp:
270:        sSavedValue = ""
280:        cbTemplate.Text = "Please Select the Template to Use"
290:
' The saved path and the fallback path meet here. An error while applying the saved template name
' jumps to defTemp, which selects the placeholder instead.
savedTempSelected:


300:    End If

        'select the sort fields of the template
310:    On Error GoTo ErrHandler
320:    sFieldNameList = profile.SortFieldList
        'get all the columns in the template if there are any yet
330:    If sFieldNameList <> "" Then
            'populate the sort field combos with the proper values
340:        For iFieldCount = 0 To 2
350:            ctlCombo = CType(grpTemplateOpts.Controls("cbSortField" & iFieldCount + 1), ComboBox)
360:            ctlComboType = CType(grpTemplateOpts.Controls("cbSortType" & iFieldCount + 1), ComboBox)
370:            ctlCombo.Items.Clear()
                'break the list into an array
380:            vFieldList = Split(sFieldNameList, "^")
390:            For iField = 0 To UBound(vFieldList)
400:                ctlCombo.Items.Add(vFieldList(iField))
410:                VB6.SetItemData(ctlCombo, ctlCombo.Items.Count - 1, iField)
420:            Next iField
430:            sSavedValue = profile(iFieldCount)
440:            If sSavedValue <> "" Then
450:                ctlCombo.SelectedIndex = sSavedValue
460:            Else
470:                ctlCombo.SelectedIndex = 0
480:            End If

490:            sSavedType = profile.SortType(iFieldCount)
500:            If sSavedType <> "" Then
510:                ctlComboType.SelectedIndex = sSavedType
520:            Else
530:                ctlComboType.SelectedIndex = 0
540:            End If

550:        Next iFieldCount

            ' Select the sort order saved
560:        sSavedValue = profile.SortOrder
570:        If sSavedValue <> "" Then
580:            cbSortOrder.SelectedIndex = sSavedValue
590:        Else
600:            cbSortOrder.SelectedIndex = 0
610:        End If

620:    Else
            ' if no columns have been selected, set all the combos to None
630:        For iFieldCount = 0 To 2
640:            ctlCombo = CType(grpTemplateOpts.Controls("cbSortField" & iFieldCount + 1), ComboBox)
650:            ctlComboType = CType(grpTemplateOpts.Controls("cbSortType" & iFieldCount + 1), ComboBox)
660:            If ctlCombo.Items.Count > 0 Then ctlCombo.Items.Clear()
670:            ctlCombo.Items.Add("None")
680:            VB6.SetItemData(ctlCombo, ctlCombo.Items.Count - 1, 0)
690:            ctlCombo.SelectedIndex = 0
700:            ctlComboType.SelectedIndex = 0
710:        Next iFieldCount
720:        cbSortOrder.SelectedIndex = 0
730:    End If

740:    On Error GoTo 0

750:    Exit Sub

ErrHandler:

760:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "Populate_Template_Options", "frmMain", "")

        Exit Sub
    End Sub
    ''' <summary>
    ''' Opens sMilesTemplate in Milestones with 20 columns and reads each column's tag and its two
    ''' heading lines. Rows 1 to 20 of vColumns get the tag, then "custom" for tags starting with TR
    ''' or "standard" otherwise, then the Project field ID from Get_MSP_FIELDID. A standard tag that
    ''' maps to ID 0 blanks its row, so btnRun_Click writes nothing into that column. The labels go
    ''' into the three sort combos and into profile.SortFieldList, and the saved indexes are
    ''' reselected. The result is False only when an error reaches the handler.
    ''' </summary>
    Private Function GetandCheck_Template_Fields(ByVal profile As SettingsProfile) As Boolean

        ' Late-bound Object, so every Milestones call is resolved at run time.
        Dim oMiles As Object
        ' Built from the column number and both headings. Headings "Task" and "Name" on column 1
        ' give "1: Task Name"; blank headings on column 2 give "2: No Name Assigned".
        Dim sColumnLabel As String
        ' Starts with "None" so that, once split, index 0 is None and index n is column n. This
        ' matches the combos, where None is item 0 and column n is item n with ItemData n.
        Dim sSortFieldList As String
        Dim iLoop1 As Integer
        Dim iLoop2 As Integer
        Dim sFieldName As String
        Dim ctlCombo As ComboBox


70:     On Error GoTo ErrHandler

        ' This module opens the template in Milestones and checks
        ' whether each field is a standard field or a special field
        ' It extracts the field ID and field Name if it is standard
        ' returns false if error, True if successful
        ' uses Milestones to get columns

80:     ReDim vColumns(20, 2)
90:     GetandCheck_Template_Fields = True

100:    oMiles = CreateObject("Milestones")
120:    oMiles.Use20Columns()
130:    oMiles.Template(sMilesTemplate)

        'clear the sort fields from any previous template
140:    For iLoop2 = 0 To 2
150:        ctlCombo = CType(grpTemplateOpts.Controls("cbSortField" & iLoop2 + 1), ComboBox)
160:        ctlCombo.Items.Clear()
170:        ctlCombo.Items.Add("None")
180:        VB6.SetItemData(ctlCombo, ctlCombo.Items.Count - 1, 0)
190:    Next iLoop2

        'loop through every column and get the name and id
200:    sSortFieldList = "None"
210:    For iLoop1 = 1 To 20
220:        vColumns(iLoop1, 0) = CStr(oMiles.GetColumnProperty(iLoop1, "ColumnTag"))
230:        sColumnLabel = CStr(oMiles.GetColumnProperty(iLoop1, "HeadingLine1")) & " " & CStr(oMiles.GetColumnProperty(iLoop1, "HeadingLine2"))
240:        If Trim(sColumnLabel) = "" Then
250:            sColumnLabel = CStr(iLoop1) & ": No Name Assigned"
260:        Else
270:            sColumnLabel = CStr(iLoop1) & ": " & sColumnLabel
280:        End If
290:        sSortFieldList = sSortFieldList & "^" & sColumnLabel
            'now add this field to the sort fields for the report
300:        For iLoop2 = 0 To 2
310:            ctlCombo = CType(grpTemplateOpts.Controls("cbSortField" & iLoop2 + 1), ComboBox)
320:            ctlCombo.Items.Add(sColumnLabel)
330:            VB6.SetItemData(ctlCombo, ctlCombo.Items.Count - 1, iLoop1)
340:        Next iLoop2
350:        If Microsoft.VisualBasic.Left(vColumns(iLoop1, 0), 2) = "TR" Then
360:            vColumns(iLoop1, 1) = "custom"
370:            vColumns(iLoop1, 2) = ""
380:        Else
390:            vColumns(iLoop1, 1) = "standard"
400:            vColumns(iLoop1, 2) = Get_MSP_FIELDID(vColumns(iLoop1, 0))
410:            If vColumns(iLoop1, 2) = 0 Then
                    'a column in the template is invalid
420:                vColumns(iLoop1, 0) = ""
430:                vColumns(iLoop1, 1) = ""
440:                vColumns(iLoop1, 2) = ""
450:            Else
460:                GetandCheck_Template_Fields = True
470:            End If
480:        End If
490:    Next iLoop1
        'close the template
500:    oMiles.Close("NoSave")
        'close milestones to free this resource
510:    oMiles = Nothing
        'save this info for the future
520:    profile.SortFieldList = sSortFieldList

        ' select values stored earlier
540:    For iLoop2 = 0 To 2
550:        sFieldName = CStr(profile(iLoop2))

560:        ctlCombo = CType(grpTemplateOpts.Controls("cbSortField" & iLoop2 + 1), ComboBox)
570:        If sFieldName <> "" Then
580:            ctlCombo.SelectedIndex = sFieldName
590:        Else
600:            ctlCombo.SelectedIndex = 0
610:        End If

620:    Next iLoop2

630:    On Error GoTo 0
640:    Exit Function

' Returning False makes btnRun_Click jump to Done before the profile is saved.
ErrHandler:
650:    GetandCheck_Template_Fields = False
660:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "GetandCheck_Template_Fields", "frmMain", "")
    End Function

    ''' <summary>
    ''' Tells whether any template column tag in vColumns rows 1 to 20 matches sValue. With bEqualTo
    ''' True the tag must equal sValue; with False any position found by InStr counts, so "TR"
    ''' matches "TR1" and also a tag with TR in the middle. It returns at the first match, stays
    ''' False when nothing matches, and also stays False when an error reaches the handler. vColumns
    ''' must be filled first.
    ''' </summary>
    Private Function Field_Defined(ByVal sValue As String, ByVal bEqualTo As Boolean) As Boolean

20:     On Error GoTo ErrHandler

        'determines if a column(field)  has already been chosen to be displayed in the template
        Dim iLoop As Integer
30:     Field_Defined = False

        'loops through all selected fields to see if the sValue is one of them
40:     For iLoop = 1 To 20
            'if we check to see if the field is equal to something...
50:         If (bEqualTo = True And vColumns(iLoop, 0) = sValue) _
                    Or (bEqualTo = False And InStr(vColumns(iLoop, 0), sValue)) Then
60:             Field_Defined = True
70:             Exit Function
80:         End If
90:     Next iLoop

100:    On Error GoTo 0
110:    Exit Function

ErrHandler:

120:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "Field_Defined", "frmMain", "")

    End Function

    ''' <summary>
    ''' Saves a newly chosen report type to the profile. Populate_Template_Options runs first and
    ''' reselects the profile's last used template; that selection is then saved back as
    ''' LastUsedTemplate. With no profile, the user is told to create one and nothing is changed.
    ''' </summary>
    Private Sub SetReportType(ByVal iReportType As Integer)

        'if the report type chosen is not the latest, update registry and reload options
10:     Try
20:         Dim settings As SettingsProfile = SettingsProfile.Read(SettingsProfile.LastUsedProfile)

30:         If settings Is Nothing Then
40:             ShowMessage("Please create a Settings Profile before selecting a Report Type. To do so, click the Tools menu and then select Settings.")
50:             Exit Sub
60:         End If

70:         settings.RetrieveReportOptions()

80:         iOptRptType = iReportType

90:         settings.OptRptType = iOptRptType

100:        Populate_Template_Options(settings)

110:        settings.LastUsedTemplate = cbTemplate.Text

120:        settings.Save()

130:    Catch ex As Exception
140:        Call ShowError(Erl, Err.Number & "-" & Err.Description, "SetReportType", "frmMain", "")
150:    End Try

    End Sub

    ''' <summary>
    ''' When bSettingProfile is False, the chosen name is stored as the default profile in the
    ''' registry and the form reloads from it. The flag lets code that changes the combo itself
    ''' avoid this reload.
    ''' </summary>
    Private Sub cbProfile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbProfile.SelectedIndexChanged

        If Not (bSettingProfile) Then

            RegistryManip.SaveRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH,
                                         "Options", "DefaultProfile", cbProfile.Text)
            Call Load_FormMain_Settings()
            ' Load_FormMain_Settings leaves the captions untouched when it exits early, so they
            ' are refreshed here as well.
            UpdateDateControlText()
        End If
    End Sub

    Private Sub rbtnSlippedActs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnSlippedActs.CheckedChanged

        Dim rbtnReport As RadioButton = Nothing

        ' The sub-options can only be changed while the slipped-activities report is chosen.
        grpSubSlippedAct.Enabled = rbtnSlippedActs.Checked
        rbtnReport = CType(grpSubSlippedAct.Controls("rbtnStatDate"), RadioButton)
        ' Already checked, it fires no change of its own, so its report type is saved here.
        If rbtnSlippedActs.Checked And rbtnReport.Checked Then SetReportType(CInt(rbtnReport.Tag))
        ' rbtnStatDate is checked every time this event fires. If it was not checked before, its
        ' own handler saves its report type.
        rbtnReport.Checked = True

    End Sub

    Private Sub DocumentationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocumentationToolStripMenuItem.Click

        Dim sHelpPDF As String

        ' The PDF is expected beside the add-in's assembly; Process.Start opens it with the
        ' default handler for PDF files.
        sHelpPDF = Path.Combine(Path.GetDirectoryName(AddinModule.CurrentInstance.[GetType]().Assembly.Location), USERGUIDEFILENAME)
        If File.Exists(sHelpPDF) Then
            Process.Start(sHelpPDF)
        Else
            Call ShowMessage("Could not find the offline help documentation installed on your computer.")
        End If

    End Sub

    ''' <summary>
    ''' Asks whether to open the download page for sUpdatePage and opens it in the default browser
    ''' on Yes. bProductUpdate is True only while this prompt is shown.
    ''' </summary>
    Private Sub DownloadUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadUpdateToolStripMenuItem.Click
        bProductUpdate = True
        Dim response As Integer
        Dim url As String
        url = "https://www.obterel.com/" & sUpdatePage
        response = MsgBox(prompt:="An update for your product is available for download." & vbNewLine & vbNewLine &
        "Would you like to visit the download website now?",
                          buttons:=vbQuestion + vbYesNo,
                          Title:="OBTEREL Task Review 2024")
        If response = vbYes Then
            Process.Start(url)
        End If
        bProductUpdate = False
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim frmMySettings As New frmSettings
        ' Gives the settings form a reference to this form so it can reach back into it.
        frmMySettings.mainForm = Me
        ShowAndPositionForm(frmMySettings)
    End Sub

    Private Sub ExportToPowerPointToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToPowerPointToolStripMenuItem.Click

        Dim frmMyExport As New frmExport

        ShowAndPositionForm(frmMyExport)
    End Sub

    Private Sub rbtnInterfaces_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnInterfaces.CheckedChanged

        ' Only the button being checked saves its type; the event from the button being unchecked
        ' is ignored, so each switch saves once.
        If rbtnInterfaces.Checked Then
            SetReportType(CInt(rbtnInterfaces.Tag))
        End If

    End Sub

    Private Sub rbtnLookAhead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnLookAhead.CheckedChanged

        If rbtnLookAhead.Checked Then
            SetReportType(CInt(rbtnLookAhead.Tag))
        End If

    End Sub

    Private Sub rbtnStatDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnStatDate.CheckedChanged

        ' Also runs when rbtnSlippedActs' handler checks this button, so choosing the
        ' slipped-activities report saves this sub-option's type.
        If rbtnStatDate.Checked Then
            SetReportType(CInt(rbtnStatDate.Tag))
        End If

    End Sub

    Private Sub rbtnTasksAtRisk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnTasksAtRisk.CheckedChanged

        If rbtnTasksAtRisk.Checked Then
            SetReportType(CInt(rbtnTasksAtRisk.Tag))
        End If

    End Sub

    Private Sub rbtnIncLA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnIncLA.CheckedChanged

        If rbtnIncLA.Checked Then
            SetReportType(CInt(rbtnIncLA.Tag))
        End If

    End Sub

    Private Sub rbtnCompActs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnCompActs.CheckedChanged

        If rbtnCompActs.Checked Then
            SetReportType(CInt(rbtnCompActs.Tag))
        End If

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim frmMyAbout As New frmAbout


        ShowAndPositionForm(frmMyAbout)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing goes through the form's normal close path.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Run Report: checks the choices, saves them to the profile, filters the schedule for the IPT
    ''' and charts each selected task as one row of the template in Milestones. TR columns hold the
    ''' variance against the previous period's schedule that the user picks.
    ''' </summary>
    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim settings As SettingsProfile
        ' The checks below run in order and only the first failing one sets the message, so the
        ' user fixes one problem at a time.
        Dim sMsg As String = ""
        ' Trimmed, then used both as the filter value and in the chart's file name.
        Dim sIPT As String
        ' -1 means no choice. Types 2 to 5 need a valid look-ahead date, 5 also runs Interfaces,
        ' and 6 fills the tasks-at-risk number field.
        Dim iReport As Integer
        ' Records whether Set_Milestones ran, so Restore_Milestones is called only in that case,
        ' on both the normal path and the error path.
        Dim bMilestonesSet As Boolean
        ' Records whether the display was changed, so the error handler restores it only after a
        ' successful setup.
        Dim bDisplaySet As Boolean
        Dim oTask As Object
        Dim oMiles As Object
        ' Starts at 0, so the first selected task becomes chart row 1.
        Dim iRow As Integer
        ' Runs 1 to 20 over vColumns. Standard columns get the task's field; custom TR columns get
        ' GetPeriodVarianceValue by UniqueID and tag, but only when a previous schedule was
        ' opened. All other cells stay empty.
        Dim iCol As Integer
        ' One entry per sort combo, holding the chart column number from ItemData, or 0 for None.
        Dim iSortCols(2) As Integer
        Dim iSortTypes(2) As Integer
        Dim ctlCombo As ComboBox
        ' Stays empty until the chart has a path, so the "saved as" message appears only on a run
        ' that reaches SaveAs.
        Dim sChart As String = ""
        ' Distinct non-empty IPT values in first-seen order, published as IPTArr.
        Dim lIPTs As New List(Of String)

10:     On Error GoTo ErrHandler

20:     settings = SettingsProfile.Read(SettingsProfile.LastUsedProfile)
30:     iReport = GetSelectedReport()
40:     sIPT = Trim(txtRunIPT.Text)
50:     If settings Is Nothing Then
60:         sMsg = "Please create a Settings Profile before selecting a Report Type. To do so, click the Tools menu and then select Settings."
70:     ElseIf iReport = -1 Then
80:         sMsg = "You must select a report type to run"
90:     ElseIf cbTemplate.Text = "Please Select the Template to Use" Or cbTemplate.Text = "" Then
100:        sMsg = "You must select a template file to use for the report"
110:    ElseIf Not IO.File.Exists(settings.TemplateLoc & "\" & cbTemplate.Text & ".MTP") Then
120:        sMsg = "Cannot find Milestone template " & settings.TemplateLoc & "\" & cbTemplate.Text & ".MTP"
130:    ElseIf sIPT = "" Then
140:        sMsg = "You must enter the IPT / Organization to report on"
150:    ElseIf iReport >= 2 And iReport <= 5 And Not IsDate(txtLADate.Text) Then
160:        sMsg = "You must enter a valid look ahead date for this report"
170:    ElseIf Not bMilesInstalled Then
180:        sMsg = "Milestones Professional was not detected. Milestones must be installed to create charts."
190:    End If
200:    If sMsg <> "" Then
210:        Call ShowMessage(sMsg)
220:        Exit Sub
230:    End If

        'save the choices to the profile
240:    btnRun.Enabled = False
250:    settings.RetrieveReportOptions()
260:    iOptRptType = iReport
270:    settings.OptRptType = iReport
280:    settings.LADate = txtLADate.Text
290:    settings.LastUsedTemplate = cbTemplate.Text
300:    For iCol = 0 To 2
310:        settings(iCol) = CType(grpTemplateOpts.Controls("cbSortField" & iCol + 1), ComboBox).SelectedIndex
320:        settings.SortType(iCol) = CType(grpTemplateOpts.Controls("cbSortType" & iCol + 1), ComboBox).SelectedIndex
330:    Next iCol
340:    settings.SortOrder = cbSortOrder.SelectedIndex
350:    sMilesTemplate = settings.TemplateLoc & "\" & cbTemplate.Text & ".MTP"
360:    sReportName = cbTemplate.Text
370:    If Not GetandCheck_Template_Fields(settings) Then GoTo Done
380:    settings.Save()
390:    SetGlobals(settings)

400:    sStatusDate = Format(objProject.ActiveProject.StatusDate, "M/d/yyyy")
410:    sCurrentFile = objProject.ActiveProject.Name
420:    sPeriodVarianceFile = ""
        ' Clears the shared hand-off array so this run starts without entries left from an earlier
        ' one.
        Erase HandoffArr
430:    iOptSA = If(rbtnIncLA.Checked, 1, 0)
440:    For Each oTask In objProject.ActiveProject.Tasks
450:        If Not oTask Is Nothing Then
460:            If oTask.GetField(iIPTFieldID) <> "" And Not lIPTs.Contains(oTask.GetField(iIPTFieldID)) Then lIPTs.Add(oTask.GetField(iIPTFieldID))
470:        End If
480:    Next oTask
490:    IPTArr = lIPTs.ToArray()

500:    bDisplaySet = setDisplayAndSetControls()
        ' A failed display setup jumps to Done, skipping Restore. For type 6, each task gets its
        ' CAM percent minus its progress in the empty number field; for example, a CAM value of 60
        ' with progress 45 stores "15".
        If Not bDisplaySet Then GoTo Done
510:    Call Do_OutlineShowAllTasks()
520:    If iReport = 6 Then
530:        bMilestonesSet = Set_Milestones()
            'CAM % complete less the progress is what the tasks at risk filter tests against the threshold
540:        For Each oTask In objProject.ActiveProject.Tasks
550:            If Not oTask Is Nothing Then oTask.SetField(iEmptyNumberFieldID, CStr(Val(oTask.GetField(iCAMPercFieldID)) - GetProgress(oTask)))
560:        Next oTask
570:    ElseIf iReport = 5 Then
580:        Call Interfaces()
590:    End If

        'the previous period's schedule for the TR columns
600:    If Field_Defined("TR", False) Then
610:        Dim dlgPeriod As New OpenFileDialog
620:        dlgPeriod.Title = "Choose the previous period's schedule for the period variance"
630:        If dlgPeriod.ShowDialog() = DialogResult.OK Then
640:            objProject.FileOpen(dlgPeriod.FileName)
650:            sPeriodVarianceFile = objProject.ActiveProject.Name
660:            objProject.WindowActivate(sCurrentFile)
670:        End If
680:    End If

690:    If Not FilterFile(sIPT, "equals", False) Then GoTo Restore
700:    If Not AreThereRecords() Then
710:        Call ShowMessage("No tasks were found for " & sIPT & " in this report.")
720:        GoTo Restore
730:    End If
740:    objProject.SelectSheet()

        'one chart row per selected task
750:    oMiles = CreateObject("Milestones")
760:    oMiles.Use20Columns()
770:    oMiles.Template(sMilesTemplate)
780:    For Each oTask In objProject.ActiveSelection.Tasks
790:        If Not oTask Is Nothing Then
800:            iRow = iRow + 1
810:            For iCol = 1 To 20
820:                If vColumns(iCol, 1) = "standard" Then
830:                    oMiles.SetCellValue(iRow, iCol, oTask.GetField(vColumns(iCol, 2)))
840:                ElseIf vColumns(iCol, 1) = "custom" And sPeriodVarianceFile <> "" Then
850:                    oMiles.SetCellValue(iRow, iCol, GetPeriodVarianceValue(oTask.UniqueID, vColumns(iCol, 0)))
860:                End If
870:            Next iCol
880:        End If
890:    Next oTask
900:    For iCol = 0 To 2
910:        ctlCombo = CType(grpTemplateOpts.Controls("cbSortField" & iCol + 1), ComboBox)
920:        iSortCols(iCol) = VB6.GetItemData(ctlCombo, ctlCombo.SelectedIndex)
930:        iSortTypes(iCol) = CType(grpTemplateOpts.Controls("cbSortType" & iCol + 1), ComboBox).SelectedIndex
940:    Next iCol
950:    oMiles.SortRows(iSortCols, iSortTypes, cbSortOrder.Text = "Ascending")
960:    sChart = sSaveLocation & "\" & sReportName & " - " & ClearInvalidFilenameChars(sIPT, "") & sMilesVersion
970:    oMiles.SaveAs(sChart)
980:    oMiles.Close("NoSave")
990:    oMiles = Nothing

' Reached after the chart is saved, or when filtering fails or finds no tasks. Display and
' milestone changes are undone here before the user is told the chart's path. A saved chart has
' the path sSaveLocation\template - IPT plus the extension, for example "...\Weekly - Eng.mlp".
Restore:
1000:   If bMilestonesSet Then Call Restore_Milestones()
1010:   Call restoreDisplayAndControls()
1020:   If sChart <> "" Then Call ShowMessage("The chart was saved as " & sChart)

' Every normal exit after validation passes through here, so the Run button is always enabled
' again.
Done:
1030:   btnRun.Enabled = True
1040:   On Error GoTo 0
1050:   Exit Sub

' The error may occur before the display setup, so restoreDisplayAndControls is guarded by
' bDisplaySet here, unlike on the Restore path.
ErrHandler:
1060:   btnRun.Enabled = True
1070:   Call ShowError(Erl, Err.Number & "-" & Err.Description, "btnRun_Click", "frmMain", "")
1080:   If bMilestonesSet Then Call Restore_Milestones()
1090:   If bDisplaySet Then Call restoreDisplayAndControls()
    End Sub

    ''' <summary>
    ''' The task's progress by the profile's progress method: the value of that field, or for "Status
    ''' Date" the percent of the task's working duration that lies before the status date.
    ''' </summary>
    Private Function GetProgress(ByVal oTask As Object) As Double
        ' sProgressType holds a field name (see SetGlobals), so it is turned back into a constant
        ' for GetField; a non-numeric value reads as 0 through Val.
        If sProgressType <> "Status Date" Then Return Val(oTask.GetField(objProject.FieldNameToFieldConstant(sProgressType)))
        ' A status date on or before the start gives 0 and one on or after the finish gives 100.
        ' Because of these two checks, a task whose start equals its finish never reaches the
        ' division.
        If CDate(sStatusDate) <= oTask.Start Then Return 0
        If CDate(sStatusDate) >= oTask.Finish Then Return 100
        ' Both differences use the same working-time units, so only the ratio matters: 4 working
        ' days elapsed out of 10 gives 100 * 4 / 10 = 40.
        Return 100 * objProject.DateDifference(oTask.Start, sStatusDate) / objProject.DateDifference(oTask.Start, oTask.Finish)
    End Function
End Class
