' Lets the user edit named settings profiles, kept as XML files in SettingsProfile.SettingsDir,
' and create, rename, delete or import them from older registry-based profiles. On load,
' Load_Form_Settings reads the last-used profile and turns its stored field constants into field
' names in shared variables (sMSIDField, sTargetField and the rest), then fills each combo box and
' selects the stored field. Edits mark the form dirty through the common change handlers, unless
' the ignore flags are set while code fills the controls. CheckAndSaveSettings validates every
' control and saves only when no check fails. Profile switches, renames and deletes all go through
' cbProfile, guarded by the shared bSettingProfile flag so that list changes made in code do not
' run the switch handler.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Compatibility.VB6

Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Class frmSettings
#Region "Private Declarations"
    Private Declare Sub CoTaskMemFree Lib "ole32.dll" (ByVal hMem As Long)
    Private Declare Function lstrcat Lib "kernel32" Alias "lstrcatA" (ByVal lpString1 As String, ByVal lpString2 As String) As Long
    Private Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Long, ByVal lpBuffer As String) As Long

    'The constants for the folder select dialog
    Private Const BIF_RETURNONLYFSDIRS As Integer = 1
    ''' <summary>
    ''' The classic Windows maximum path length in characters, the buffer size SHGetPathFromIDList
    ''' expects for lpBuffer.
    ''' </summary>
    Private Const MAX_PATH As Integer = 260

    'Constants for all of Task Review's error reporting and reference
    Private Const sApp As String = "Task Review Settings"


#End Region

#Region "Public Declarations"
    ''' <summary>
    ''' Must be assigned before this form closes, because the Closing handler reloads this form's
    ''' profile list and settings into it.
    ''' </summary>
    Public mainForm As frmMain
#End Region

#Region "Form and Local Variables"
    ''' <summary>
    ''' Dirty flag set by the common change handlers and cleared after a successful save, a switch
    ''' or a delete; while it is True, switching or creating a profile first offers to save.
    ''' </summary>
    Private bHasChanged As Boolean = False
    ''' <summary>
    ''' While True, text box changes made by code do not mark the form dirty; Load_Form_Settings and
    ''' ClearSettings set it around their own writes.
    ''' </summary>
    Private bIgnoreTextChange As Boolean = False
    ''' <summary>
    ''' Same as bIgnoreTextChange but for the eight field combo boxes handled by
    ''' CommonComboboxChanged.
    ''' </summary>
    Private bIgnoreCbChange As Boolean = False
    ''' <summary>
    ''' The profile the form shows: the one a profile switch leaves, even a new one not saved yet.
    ''' </summary>
    Private sShownProfile As String
#End Region

#Region "Form Operation Subs and Functions"
    ''' <summary>
    ''' Opens the folder picker at the typed save folder when it exists, and at My Documents
    ''' otherwise; a chosen folder is written back into txtSaveLoc.
    ''' </summary>
    Private Sub btnBrowse_SaveLoc_Click(sender As Object, e As EventArgs) Handles btnBrowse_SaveLoc.Click
        Dim Resp$

        Dim fbdSaveLoc As New FolderBrowserDialog
        fbdSaveLoc.Description = "Choose the folder to save your Critical Path charts to."

        ' An empty box and a folder that no longer exists both open the dialog at My Documents.
        If Len(txtSaveLoc.Text) > 0 Then
            If IO.Directory.Exists(txtSaveLoc.Text) = True Then
                fbdSaveLoc.SelectedPath = txtSaveLoc.Text
            Else
                fbdSaveLoc.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If
        Else
            fbdSaveLoc.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End If


        ' Cancel leaves the text box as it was, so the form is not marked dirty.
        If fbdSaveLoc.ShowDialog() = DialogResult.OK Then
            Resp = fbdSaveLoc.SelectedPath
            ' Len returns the length, which converts to True whenever the selected path is not
            ' empty.
            If Len(Resp) Then
                ' Setting the text raises CommonTextboxChanged, which marks the profile as
                ' changed.
                txtSaveLoc.Text = Resp
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the save-location picker, but the fallback start folder is Program Files
    ''' instead of My Documents.
    ''' </summary>
    Private Sub btnBrowse_TemplateLoc_Click(sender As Object, e As EventArgs) Handles btnBrowse_TemplateLoc.Click
        Dim Resp$

        Dim fbdTemplateLoc As New FolderBrowserDialog
        fbdTemplateLoc.Description = "Choose the folder that contains the Milestones Professional Template files (.MTP):"

        If Len(txtTemplateLoc.Text) > 0 Then
            If IO.Directory.Exists(txtTemplateLoc.Text) = True Then
                fbdTemplateLoc.SelectedPath = txtTemplateLoc.Text
            Else
                fbdTemplateLoc.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            End If
        Else
            fbdTemplateLoc.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        End If

        If fbdTemplateLoc.ShowDialog() = DialogResult.OK Then
            Resp = fbdTemplateLoc.SelectedPath
            If Len(Resp) Then
                txtTemplateLoc.Text = Resp
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when every check passes and the profile is saved. Each failing check adds
    ''' a line to sMsg, and all of them are shown in one message. The shared field variables get
    ''' their parsed names even when validation fails. An empty sProfileName saves under
    ''' cbProfile.Text. Otherwise the given name is used, which is how a profile switch saves the
    ''' profile being left and how a rename saves under the new name. Choosing a text, number or
    ''' float field also calls CustomFieldProperties on it in the open project, with no attribute
    ''' and no summary calculation, before the save itself.
    ''' </summary>
    Public Function CheckAndSaveSettings(Optional ByVal sProfileName As String = "") As Boolean
        ' The name that ShowError reports when a runtime error reaches ErrHandler; it differs from
        ' the method's own name.
        Const sSUB As String = "Check_Settings"
10:     Dim USettings As SettingsProfile = New SettingsProfile()

20:     Dim sMsg As String = ""
30:     Dim DupRes As String
40:     Dim sFields(7) As String

        'We are going to check all of the settings, and then, if everything is "valid",
        'actually save the values.

50:     On Error GoTo ErrHandler

        'Determine if we are saving the current Profile (ie, if we pick one from the combobox)
        'or saving a new settings profile.

60:     If sProfileName = vbNullString Then
70:         USettings.ProfileName = cbProfile.Text
80:     Else
90:         USettings.ProfileName = sProfileName
100:    End If
        ' Starts from the saved profile, if there is one, so that the report type, look-ahead date
        ' and export folder that the main window and Export keep in it are not lost. A file just
        ' renamed still holds its old name inside.
        Dim sSaveName As String = USettings.ProfileName
        ' The two-argument If returns the read profile unless Read gives Nothing, for example for
        ' a new profile whose file was never written; in that case it keeps the empty
        ' SettingsProfile. The form has no control for the look-ahead date (sLADate), so this is
        ' what preserves it.
        USettings = If(SettingsProfile.Read(sSaveName), USettings)
        ' Replaces the name read from the file with sSaveName, so the profile being saved carries
        ' the name passed in or shown, not the one stored inside the file.
        USettings.ProfileName = sSaveName

        'First we will validate all of the settings and record any messages along the way.

110:    If Directory.Exists(txtTemplateLoc.Text) = False Or txtTemplateLoc.Text = vbNullString Then
120:        sMsg = sMsg & vbCr & "-- The Milestones Professional template location entered is not valid"
130:    End If

140:    If Directory.Exists(txtSaveLoc.Text) = False Or txtSaveLoc.Text = vbNullString Then
150:        sMsg = sMsg & vbCr & "-- The save location entered is not valid"
160:    End If

170:    sMSIDField = parseFieldName(cbMSIDFIeld.Text)
180:    sTargetField = parseFieldName(cbTargetField.Text)
190:    sIPTField = parseFieldName(cbIPTField.Text)

200:    If sMSIDField = vbNullString Then
210:        sMsg = sMsg & vbNewLine & "-- Field identifying the milestone is invalid"
220:    End If

230:    If sTargetField = vbNullString Then
240:        sMsg = sMsg & vbNewLine & "-- Target Date field for the milestone is invalid"
250:    End If

260:    If sIPTField = vbNullString Then
270:        sMsg = sMsg & vbNewLine & "-- IPT or Organization field is invalid"
280:    End If

290:    sPMThreshold = txtThresh_Impact.Text
300:    If IsNumeric(txtThresh_Impact.Text) = False Then
310:        sMsg = sMsg & vbNewLine & "-- Program milestone impact threshold must be an integer"
320:    End If

330:    sTARThresh = txtThresh_Risk.Text
340:    If IsNumeric(txtThresh_Risk.Text) = False Then
350:        sMsg = sMsg & vbNewLine & "-- You must enter a threshold for the Tasks at Risk"
360:    Else
370:        sTARThresh = Math.Abs(CInt(sTARThresh))
380:    End If

390:    sCAMPercField = parseFieldName(cbCAMPercField.Text)
400:    If sCAMPercField = vbNullString Then
410:        sMsg = sMsg & vbNewLine & "-- You must identify the CAM % Complete field for the Tasks at Risk"
420:    End If

430:    sProgressType = parseFieldName(cbProgressType.Text)
440:    If sProgressType = vbNullString Then
450:        sMsg = sMsg & vbNewLine & "-- You must select the progress method to use"
460:    End If

470:    sEmptyTextField = parseFieldName(cbEmptyTextField.Text)
480:    If sEmptyTextField = vbNullString Then
490:        sMsg = sMsg & vbNewLine & "-- You must select a text field to store hand-off's"
500:    Else
510:        objProject.CustomFieldProperties(objProject.FieldNameToFieldConstant(sEmptyTextField, MSProject.PjFieldType.pjTask), MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, MSProject.PjSummaryCalc.pjCalcNone)
520:    End If

530:    sEmptyNumberField = parseFieldName(cbEmptyNumberField.Text)
540:    If sEmptyNumberField = vbNullString Then
550:        sMsg = sMsg & vbNewLine & "-- You must select a number field NOT used in your project"
560:    Else
570:        objProject.CustomFieldProperties(objProject.FieldNameToFieldConstant(sEmptyNumberField, MSProject.PjFieldType.pjTask), MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, MSProject.PjSummaryCalc.pjCalcNone)
580:    End If

590:    sFloatField = parseFieldName(cbFloatField.Text)
600:    If sFloatField = vbNullString Then
610:        sMsg = sMsg & vbNewLine & "-- Text field to store calculated float is invalid"
620:    Else
630:        objProject.CustomFieldProperties(objProject.FieldNameToFieldConstant(sFloatField, MSProject.PjFieldType.pjTask), MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, MSProject.PjSummaryCalc.pjCalcNone)
640:    End If

        'This is to make sure that the user is not using duplicate fields
650:    sFields(1) = sMSIDField
660:    sFields(2) = sTargetField
670:    sFields(3) = sIPTField
680:    sFields(4) = sEmptyNumberField
690:    sFields(5) = sEmptyTextField
700:    sFields(6) = sCAMPercField
710:    sFields(7) = sFloatField

720:    DupRes = DupFieldCk(sFields)
730:    If DupRes <> vbNullString Then
740:        sMsg = sMsg & vbCr & DupRes
750:    End If

        'Next, if there are any validation messages, we will write them out and return false.
        'If there are no messages, we will save the settings and return a true value.

760:    If sMsg = vbNullString Then

770:        USettings.TemplateLoc = txtTemplateLoc.Text
780:        USettings.SaveLoc = txtSaveLoc.Text

790:        USettings.Threshold = txtThresh_Impact.Text
800:        USettings.TARThresh = txtThresh_Risk.Text

810:        USettings.IPTField = SafeFieldNameToFieldConst(objProject, sIPTField)
820:        USettings.MSIDField = SafeFieldNameToFieldConst(objProject, sMSIDField)
830:        USettings.TargetField = SafeFieldNameToFieldConst(objProject, sTargetField)

840:        USettings.EmptyNumberField = SafeFieldNameToFieldConst(objProject, sEmptyNumberField)
850:        USettings.EmptyTextField = SafeFieldNameToFieldConst(objProject, sEmptyTextField)
860:        USettings.FloatField = SafeFieldNameToFieldConst(objProject, sFloatField)

870:        USettings.CamPercField = SafeFieldNameToFieldConst(objProject, sCAMPercField)

880:        If sProgressType = "Status Date" Then
890:            USettings.ProgressType = sProgressType
900:        Else
910:            USettings.ProgressType = SafeFieldNameToFieldConst(objProject, sProgressType)
920:        End If

930:        USettings.Save()
940:        CheckAndSaveSettings = True

950:        bHasChanged = False 'bc settings have been saved, the profile is gtg to be switched now.

960:    Else
970:        ShowMessage("The following settings need to be set correctly" & vbCr & sMsg)
980:        CheckAndSaveSettings = False
990:    End If

1000:   On Error GoTo 0

1010:   Exit Function

' Every runtime error after On Error GoTo ErrHandler lands here. Erl reports the numeric label (10
' to 1020) of the failing statement. When the failure comes before the result is set, for example
' inside Save, the function returns its default False.
ErrHandler:
1020:   ShowError(Erl, Err.Number & "-" & Err.Description, sSUB, "frmSettings", "")

    End Function

    ''' <summary>
    ''' Fills the controls from the last-used profile, then refreshes the profile list. It then
    ''' shows which profile name the open schedule has stored in its OTR_Profile custom document
    ''' property.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim LastSavedProfile As String

        Me.Cursor = Cursors.AppStarting

        Load_Form_Settings()
        LoadProfiles(Me)

        LastSavedProfile = GetCustomDocumentProperty("OTR_Profile")

        ' A blank or whitespace-only property value shows N/A rather than an empty name.
        If String.IsNullOrWhiteSpace(LastSavedProfile) Then
            lblLastSavedProfile.Text = "Profile Saved to Schedule: N/A"
        Else
            lblLastSavedProfile.Text = $"Profile Saved to Schedule: {LastSavedProfile}"
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads whichever profile SettingsProfile.LastUsedProfile names and remembers it in
    ''' sShownProfile, so that a later switch can save or restore that exact profile. It rebuilds
    ''' every field combo from scratch. PopulateComboBox selects the item whose field name equals
    ''' the shared variable, so an empty or unknown name leaves that combo with nothing selected.
    ''' </summary>
    Private Sub Load_Form_Settings()
        sShownProfile = SettingsProfile.LastUsedProfile
        Dim profile As SettingsProfile = SettingsProfile.Read(sShownProfile)

        ' All three flags are raised before any control changes. Filling the boxes then neither
        ' marks the form dirty nor lets the cbProfile.Text assignment below run the profile switch
        ' handler.
        bIgnoreCbChange = True
        bIgnoreTextChange = True
        bSettingProfile = True

        Me.Cursor = Cursors.AppStarting

        ' Suspends repainting while many separate PopulateComboBox calls add items; each box is
        ' released with EndUpdate at the end.
        cbCAMPercField.BeginUpdate()
        cbEmptyNumberField.BeginUpdate()
        cbEmptyTextField.BeginUpdate()
        cbFloatField.BeginUpdate()
        cbIPTField.BeginUpdate()
        cbProfile.BeginUpdate()
        cbProgressType.BeginUpdate()
        cbTargetField.BeginUpdate()
        cbMSIDFIeld.BeginUpdate()

        If profile IsNot Nothing Then
            sIPTField = SafeFieldConstToFieldName(objProject, profile.IPTField)
            sMSIDField = SafeFieldConstToFieldName(objProject, profile.MSIDField)
            sTargetField = SafeFieldConstToFieldName(objProject, profile.TargetField)

            sEmptyTextField = SafeFieldConstToFieldName(objProject, profile.EmptyTextField)
            sEmptyNumberField = SafeFieldConstToFieldName(objProject, profile.EmptyNumberField)
            sCAMPercField = SafeFieldConstToFieldName(objProject, profile.CamPercField)
            sFloatField = SafeFieldConstToFieldName(objProject, profile.FloatField)

            ' The progress type is stored as the literal text Status Date, because it is not a
            ' project field; any other choice is stored as a field constant and is turned back
            ' into a name here, mirroring the save path.
            If profile.ProgressType <> "Status Date" Then
                sProgressType = SafeFieldConstToFieldName(objProject, profile.ProgressType)
            Else
                sProgressType = profile.ProgressType
            End If

            'post Settings Profile update
            sPMThreshold = profile.Threshold
            ' No control shows this value; it is only copied into the shared variable, and
            ' CheckAndSaveSettings carries it over by starting from the saved file.
            sLADate = profile.LADate
            sTARThresh = profile.TARThresh

            ' Safe to set here only because bSettingProfile is True, which makes
            ' cbProfile_SelectedIndexChanged return at once.
            cbProfile.Text = profile.ProfileName

            txtTemplateLoc.Text = profile.TemplateLoc
            txtSaveLoc.Text = profile.SaveLoc

            txtThresh_Impact.Text = profile.Threshold
            txtThresh_Risk.Text = profile.TARThresh
        Else 'here be the code that kicks in when no profile must be loaded (ie, first time install)
            ' With no profile, for example at first use, the locations get default folders and
            ' every field name is blanked, so no combo item matches.
            LoadDefaultLocations()
            ' An empty name never equals any non-empty item name in PopulateComboBox, so these
            ' boxes open with no selection.
            sTargetField = ""
            sIPTField = ""
            sFloatField = ""
            sEmptyTextField = ""
            sMSIDField = ""
            sEmptyNumberField = ""
            sCAMPercField = ""
            sProgressType = ""
        End If


        ' Only this first call clears the box; the later calls pass False and append. The target
        ' list ends with Baseline Finish, Baseline1 to 10 Finish, Baseline Start, Baseline1 to 10
        ' Start, Date1 to 10, Deadline, Finish1 to 10 and Start1 to 10, which is 53 items.
        PopulateComboBox(cbTargetField, sTargetField, "Baseline Finish")
        PopulateComboBox(cbTargetField, sTargetField, "Baseline", 10, " Finish", False)
        PopulateComboBox(cbTargetField, sTargetField, "Baseline Start", 0, "", False)
        PopulateComboBox(cbTargetField, sTargetField, "Baseline", 10, " Start", False)

        PopulateComboBox(cbTargetField, sTargetField, "Date", 10, "", False)
        PopulateComboBox(cbTargetField, sTargetField, "Deadline", 0, "", False)
        PopulateComboBox(cbTargetField, sTargetField, "Finish", 10, "", False)
        PopulateComboBox(cbTargetField, sTargetField, "Start", 10, "", False)

        ' Each of these four boxes is cleared and refilled with Text1 to Text30, so each can
        ' select any of the same thirty text fields.
        PopulateComboBox(cbIPTField, sIPTField, "Text", 30)
        PopulateComboBox(cbFloatField, sFloatField, "Text", 30)
        PopulateComboBox(cbEmptyTextField, sEmptyTextField, "Text", 30)
        PopulateComboBox(cbMSIDFIeld, sMSIDField, "Text", 30)

        ' Number1 to Number20, each holding its project field constant as item data.
        PopulateComboBox(cbEmptyNumberField, sEmptyNumberField, "Number", 20)

        ' Physical % Complete goes through the Case Else branch of PopulateComboBox, so its item
        ' data comes from FieldNameToFieldConstant with that exact name.
        PopulateComboBox(cbCAMPercField, sCAMPercField, "Physical % Complete")
        PopulateComboBox(cbCAMPercField, sCAMPercField, "Number", 20, "", False)

        PopulateComboBox(cbProgressType, sProgressType, "% Complete")
        PopulateComboBox(cbProgressType, sProgressType, "Physical % Complete", 0, "", False)
        ' Status Date gets item data 0, because it has no project field constant.
        PopulateComboBox(cbProgressType, sProgressType, "Status Date", 0, "", False)
        PopulateComboBox(cbProgressType, sProgressType, "Number", 20, "", False)

        ' The ignore flags are lowered only after every control holds its loaded value, so only
        ' later user edits count as changes.
        bIgnoreCbChange = False
        bIgnoreTextChange = False

        bSettingProfile = False

        cbCAMPercField.EndUpdate()
        cbEmptyNumberField.EndUpdate()
        cbEmptyTextField.EndUpdate()
        cbFloatField.EndUpdate()
        cbIPTField.EndUpdate()
        cbProfile.EndUpdate()
        cbProgressType.EndUpdate()
        cbTargetField.EndUpdate()
        cbMSIDFIeld.EndUpdate()

        Me.Cursor = Me.DefaultCursor
    End Sub

    ''' <summary>
    ''' Points the template folder at a fixed folder chain under Program Files (x86) on a 64-bit
    ''' Windows, and under Program Files otherwise. The save folder is set to My Documents.
    ''' </summary>
    Private Sub LoadDefaultLocations()
        Dim TemplateSegments() As String
        If Environment.Is64BitOperatingSystem = True Then
            TemplateSegments = New String() {Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), "OBTEREL Tools", "Task Review 2024", "Templates"}
        Else
            TemplateSegments = New String() {Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "OBTEREL Tools", "Task Review 2024", "Templates"}
        End If

        ' The array is passed to the ParamArray overload of Path.Combine, which joins all four
        ' segments with the directory separator.
        txtTemplateLoc.Text = Path.Combine(TemplateSegments)
        txtSaveLoc.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    End Sub

    ''' <summary>
    ''' Offers to save pending edits, but goes on even if that save fails its checks. It then asks
    ''' for a name, checks that name plus .xml as a file name in SettingsDir, refuses a name whose
    ''' file already exists, resets the controls, and adds and selects the name. No file is written
    ''' until the user saves. The default name counts the list, so three profiles suggest Profile4,
    ''' because the + is done before the &amp;.
    ''' </summary>
    Private Sub CreateNewProfile()
10:     Dim sMsg As String = ""
20:     Dim sRes As String = ""
30:     Dim sFileName As String = ""
40:     Dim sDefault As String

50:     Try
60:         If bHasChanged Then
70:             sMsg = $"Do you want to save the changes to the current profile {cbProfile.Text} before creating a new one?"

80:             If MsgBox(sMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Information, "OBTEREL Task Review 2024") = MsgBoxResult.Yes Then
90:                 Call Me.CheckAndSaveSettings()
100:            End If
110:        End If

            'Get the new profile name
120:        sMsg = "Enter desired name for the new profile."
130:        sDefault = "Profile" & cbProfile.Items.Count + 1
140:        sRes = InputBox(sMsg, "OBTEREL Task Review 2024", sDefault)
150:        If sRes.Length = 0 Then
160:            Exit Sub
170:        End If

            ' validate new profile name (allow correct computer file name)
180:        sMsg = ""
190:        sFileName = sRes & ".xml"
200:        If IsValidFullFileName(SettingsProfile.SettingsDir, sFileName) = False Then
210:            sMsg = "The profile could not be created. Your profile name should be a valid filename. Try removing invalid characters or shortening the profile name."
220:        ElseIf File.Exists(Path.Combine(SettingsProfile.SettingsDir, sFileName)) = True Then
230:            sMsg = "This profile name already exists. Please create a unique profile name and try again."
240:        End If
250:        If sMsg.Length > 0 Then
260:            MsgBox(sMsg, MsgBoxStyle.Information, "OBTEREL Task Review 2024")
270:            Exit Sub
280:        End If

290:        ClearSettings()
300:        bSettingProfile = True
310:        cbProfile.Items.Add(sRes)
320:        cbProfile.SelectedIndex = cbProfile.Items.Count - 1
            ' Records the new, still unsaved name as the shown profile, so that a later switch
            ' away saves or restores it under that name.
            sShownProfile = sRes
330:        bSettingProfile = False
340:    Catch ex As Exception
350:        ShowError(Erl, Err.Number & "-" & Err.Description, "CreateNewProfile", "frmSettings", "")
360:    End Try
    End Sub

    ''' <summary>
    ''' Resets the controls to default folders, no selected fields and zero thresholds, with both
    ''' ignore flags raised so the reset itself does not mark the form dirty.
    ''' </summary>
    Private Sub ClearSettings()
        bIgnoreCbChange = True
        bIgnoreTextChange = True

        LoadDefaultLocations()

        cbMSIDFIeld.SelectedIndex = -1
        cbTargetField.SelectedIndex = -1
        cbIPTField.SelectedIndex = -1
        cbFloatField.SelectedIndex = -1
        cbEmptyTextField.SelectedIndex = -1
        cbEmptyNumberField.SelectedIndex = -1
        cbCAMPercField.SelectedIndex = -1
        cbProgressType.SelectedIndex = -1

        txtThresh_Impact.Text = "0"
        txtThresh_Risk.Text = "0"

        bIgnoreCbChange = False
        bIgnoreTextChange = False

    End Sub

    ''' <summary>
    ''' The Default Profile is blocked by name. The file is renamed first, and the current form
    ''' values are then saved under the new name; if they fail the checks, the file gets its old
    ''' name back. An IOException from the rename is treated as a name already in use.
    ''' </summary>
    Private Sub RenameProfile()
10:     Dim sMsg As String = ""

20:     Try
30:         If cbProfile.Text = "Default Profile" Then
40:             sMsg = "You cannot rename the Default Profile."
50:             MsgBox(sMsg, MsgBoxStyle.Information, "OBTEREL Task Review 2024")
60:             Exit Sub
70:         End If

            'Get the new profile name
80:         sMsg = "New Profile Name"
90:         Dim sOldProfileName As String = cbProfile.Text
100:        Dim sRes As String = InputBox(sMsg, "OBTEREL Task Review 2024")
110:        If sRes.Length = 0 Then
120:            Exit Sub
130:        End If

140:        Dim sourceFileName = sOldProfileName & ".xml"
150:        Dim sSource = SettingsProfile.SettingsDir & Path.DirectorySeparatorChar & sourceFileName

160:        Dim targetFileName = sRes & ".xml"

180:        sMsg = ""

190:        If Not File.Exists(sSource) Then
200:            sMsg = "Could not find the settings file for profile '" & sOldProfileName & "'. Please make sure the file was not renamed, moved, or deleted and try again."
210:        ElseIf IsFileOpen(sSource) Then
220:            sMsg = "Could not rename the settings file for profile '" & sOldProfileName & "'. Please ensure the file is not open and try again."
230:        ElseIf Not IsValidFullFileName(SettingsProfile.SettingsDir, targetFileName) Then
                ' validate new profile name (allow correct computer file name)
240:            sMsg = "The profile could not be created. Your profile name should be a valid filename. Try removing invalid characters, shortening the profile name, or picking a different name."
250:        End If

260:        If sMsg.Length > 0 Then
270:            ShowMessage(sMsg)
280:            Exit Sub
290:        End If

300:        Try
310:            My.Computer.FileSystem.RenameFile(sSource, targetFileName)
320:        Catch openException As IOException
330:            ShowMessage("You cannot have two profiles with the same name. Please pick a unique profile name and try again.")
340:            Exit Sub
350:        End Try

360:        If CheckAndSaveSettings(sRes) Then
370:            With cbProfile
                ' Removing the selected item moves the selection; the flag keeps the switch
                ' handler from prompting, writing the registry and reloading for that move.
                bSettingProfile = True
380:                .Items.Remove(sOldProfileName)
                ' The flag is lowered before the new name is selected. That selection does run the
                ' switch handler: the successful save left bHasChanged False, so it asks nothing,
                ' records the new name as the default profile and reloads the form from it.
                bSettingProfile = False
390:                .Items.Add(sRes)
400:                .SelectedIndex = .Items.Count - 1
410:            End With
            Else
                ' The save under the new name failed its checks or hit an error. The file gets its
                ' old name back and the list keeps the old entry. RenameFile takes a bare file
                ' name as its second argument, not a path.
                My.Computer.FileSystem.RenameFile(Path.Combine(SettingsProfile.SettingsDir, targetFileName), sourceFileName)
            End If
420:    Catch ex As Exception
430:        ShowError(Erl, Err.Number & "-" & Err.Description, "RenameProfile", "frmSettings", "")
440:    End Try
    End Sub

    ''' <summary>
    ''' Refuses the Default Profile and asks for confirmation, then deletes the profile's XML file
    ''' if one exists. A missing file is not an error, so an unsaved new profile is simply removed
    ''' from the list. A failed delete shows a message and leaves the list unchanged.
    ''' </summary>
    Private Sub DeleteProfile()
        ' The name ShowError reports for failures in this method.
        Const sSUB As String = "DeleteProfile"
10:     Dim ProfileToDelete As String
20:     Dim filePath As String
30:     Dim sMsg As String = ""

60:     ProfileToDelete = cbProfile.Text
70:     Try
80:         If ProfileToDelete = "Default Profile" Then
90:             sMsg = "You cannot delete the Default Profile."
100:            MsgBox(sMsg, MsgBoxStyle.Information, "OBTEREL Task Review 2024")
110:            Exit Sub
120:        End If

            'Make sure the user wants to do this.
130:        sMsg = "Are you sure you want to permanently delete this profile?"
140:        If MsgBox(sMsg, MsgBoxStyle.YesNo, "OBTEREL Task Review 2024") = MsgBoxResult.No Then
150:            Exit Sub
160:        End If

            'If they answer yes, do it.
170:        filePath = Path.Combine(SettingsProfile.SettingsDir, ProfileToDelete & ".xml")
180:        sMsg = ""

190:        If File.Exists(filePath) Then
200:            Try
210:                FileIO.FileSystem.DeleteFile(filePath)
220:            Catch ex As Exception
230:                sMsg = "Could not delete the settings file for profile '" & ProfileToDelete & "'. Please ensure the file is not being used by another process."
240:            End Try
250:        End If

260:        If sMsg.Length > 0 Then
270:            MsgBox(sMsg, MsgBoxStyle.Critical, "OBTEREL Task Review 2024")
280:            Exit Sub
290:        End If

            ' Removing the shown item changes the selection; the flag keeps the switch handler
            ' from running on that change.
            bSettingProfile = True
300:        cbProfile.Items.Remove(ProfileToDelete)
            ' FindString, used just below, matches the first item that begins with the given text,
            ' ignoring case. The selection it makes runs the switch handler, which records Default
            ' Profile in the registry and reloads the form.
            bSettingProfile = False
            ' Edits to the deleted profile are dropped with it, so the switch below asks nothing.
            bHasChanged = False
310:        cbProfile.SelectedIndex = cbProfile.FindString("Default Profile")
320:    Catch ex As Exception
330:        ShowError(Erl, Err.Number & "-" & Err.Description, sSUB, "frmSettings", "")
340:    End Try
    End Sub

    ''' <summary>
    ''' Reads every subkey under the two HKEY_CURRENT_USER profile paths, each subkey being one old
    ''' profile. Each is loaded through ProfileData.Retrieve using its name exactly as stored, and
    ''' its name is then cleaned of characters not allowed in file names, with each replaced by a
    ''' dash. It is converted with the host application and saved as a file. ImportCount counts
    ''' every subkey read. Afterwards the list is reloaded, Default Profile is written as the
    ''' default, and the form is refilled.
    ''' </summary>
    Private Sub ImportPriorProfiles()
        ' The name ShowError reports for failures in this method.
        Const sSUB As String = "ImportPriorProfiles"
10:     Dim sMsg As String

20:     Try
30:         sMsg = "This process will import Settings Profiles from previous Task Review versions to be compatible with your installed version. Do you want to continue?"
40:         If MsgBox(sMsg, MsgBoxStyle.YesNo, "OBTEREL Task Review 2024") = MsgBoxResult.No Then
50:             Exit Sub
60:         End If

70:         Me.Cursor = Cursors.AppStarting

            'The best way I know of to do this is to look up the registry folders for each version that has a possibility of having stored
            'Settings Profiles. Then, we dump all of the current data from each profile into an Array object. Then, using the class
            'builder functions, we can create the matching Settings Profile. All of the members will be the same, they just have archaic names
            'so we have to store them in the appropriate variable based on their name. Like when we read a settings profile.

80:         Dim RegFolders() As String = {"Software\OBTEREL\TaskReview\Profiles", "Software\OBTEREL\TaskReview2020\Profiles"}

90:         Dim tempProfile As ProfileData 'This is the class prior versions used to store the profile info
100:        Dim NewSettingsProfile As SettingsProfile 'This is the class 2024 uses to store the settings
120:        Dim ImportCount As Integer = 0
130:        For i = LBound(RegFolders) To UBound(RegFolders)
140:            Dim RegFolder As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegFolders(i))

150:            If RegFolder Is Nothing Then
160:                Continue For
170:            ElseIf RegFolder.GetSubKeyNames Is Nothing Then
180:                Continue For
190:            End If

200:            For Each ProfileName As String In RegFolder.GetSubKeyNames
210:                ImportCount += 1
220:                tempProfile = New ProfileData
230:                tempProfile.ProfileName = ProfileName
240:                tempProfile.Retrieve(RegFolders(i))

250:                tempProfile.ProfileName = ClearInvalidFilenameChars(ProfileName, "-")

260:                If ProfileName = "Default Profile" Then
270:                    Select Case RegFolders(i)
                            ' The version suffix keeps an imported Default Profile from taking the
                            ' current Default Profile's name. These Case strings must match the
                            ' RegFolders entries exactly, or no suffix is added.
                            Case "Software\OBTEREL\TaskReview\Profiles"
280:                            tempProfile.ProfileName = "Default Profile (2016)"
290:                        Case "Software\OBTEREL\TaskReview2020\Profiles"
300:                            tempProfile.ProfileName = "Default Profile (2020)"
310:                    End Select
                    End If

320:                NewSettingsProfile = New SettingsProfile 'instantiate new settings profile to be written to a file
330:                NewSettingsProfile.InitializeFromOldProfile(tempProfile, AddinModule.CurrentInstance.HostApplication)
340:                NewSettingsProfile.Save()
350:                tempProfile = Nothing
360:                NewSettingsProfile = Nothing
370:            Next
                ' Each key opened by OpenSubKey is closed once all its subkeys are read, before
                ' the next path is opened.
                RegFolder.Close()
380:        Next

390:        LoadProfiles(Me)

400:        RegistryManip.SaveRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "DefaultProfile", "Default Profile")

410:        Load_Form_Settings()

420:        Me.Cursor = Cursors.Default

430:        If ImportCount > 0 Then
440:            ShowMessage("Import complete! You imported " & ImportCount & " old profiles to new ones. You can see your profiles in the Settings Profile list now.")
450:        Else
460:            ShowMessage("No old settings profiles were found for this Windows user.")
470:        End If

480:    Catch ex As Exception
490:        ShowError(Erl, Err.Number & "-" & Err.Description, sSUB, "frmSettings", "")
500:    End Try
    End Sub

    ''' <summary>
    ''' Passing a folder path to Process.Start opens that folder in the Windows shell.
    ''' </summary>
    Private Sub OpenSettingsFileLocation()
        Process.Start(SettingsProfile.SettingsDir)
    End Sub

    ''' <summary>
    ''' Adds one item, or RepTimes numbered items, whose display text comes from GetCustomName and
    ''' whose item data is the field's constant. For example, ("Baseline", 10, " Finish") adds
    ''' Baseline1 Finish to Baseline10 Finish. An item is selected when its internal name equals
    ''' CurrentValue, not its display text. If several items match, the last one added stays
    ''' selected.
    ''' </summary>
    Public Sub PopulateComboBox(ByRef cb As ComboBox, ByVal CurrentValue As Object, ByVal LeftString As String, Optional ByVal RepTimes As Integer = 0, Optional ByVal RightString As String = "", Optional ByVal ClearBox As Boolean = True)
        Dim iLoop As Integer

        If ClearBox = True Then
            cb.Items.Clear()
        End If

        If RepTimes = 0 Then
            cb.Items.Add(GetCustomName(LeftString))

            ' Status Date, User Defined Date and an empty name have no project field, so they get
            ' item data 0. Phy % Complete is mapped through the PhysicalPercentComplete field
            ' name.
            Select Case LeftString
                Case "Phy % Complete"
                    SetItemData(cb, cb.Items.Count - 1, objProject.FieldNameToFieldConstant("PhysicalPercentComplete", MSProject.PjFieldType.pjTask))
                Case "Status Date", "User Defined Date", ""
                    SetItemData(cb, cb.Items.Count - 1, 0)
                Case Else 'need to populate it amd its contents with item data equal to the vb value of pjFieldConstant
                    SetItemData(cb, cb.Items.Count - 1, objProject.FieldNameToFieldConstant(LeftString, MSProject.PjFieldType.pjTask))
            End Select

            ' Every caller that passes RepTimes 0 also passes an empty RightString, so this
            ' compares LeftString alone with the stored field name.
            If (LeftString & RightString) = CurrentValue Then
                cb.SelectedIndex = cb.Items.Count - 1
            End If
        Else
            For iLoop = 1 To RepTimes
                cb.Items.Add(GetCustomName(LeftString & iLoop & RightString))
                SetItemData(cb, cb.Items.Count - 1, objProject.FieldNameToFieldConstant(LeftString & iLoop & RightString, MSProject.PjFieldType.pjTask))

                ' For example, a stored target of Baseline3 Finish matches on the third pass of
                ' the Baseline / Finish call.
                If (LeftString & iLoop & RightString) = CurrentValue Then
                    cb.SelectedIndex = cb.Items.Count - 1
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs only for selections made by the user, because every code path that changes the list
    ''' raises bSettingProfile first. Yes saves the profile being left and then switches even if
    ''' that save fails its checks. No drops the edits. Cancel puts back the previous profile and
    ''' keeps its edits and dirty flag.
    ''' </summary>
    Private Sub cbProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbProfile.SelectedIndexChanged
        If bSettingProfile Then Exit Sub

        If bHasChanged Then
            Dim iAnswer As MsgBoxResult = MsgBox("The settings for the current profile have been modified. Would you like to save the changes?", MsgBoxStyle.YesNoCancel, sApp)
            If iAnswer = MsgBoxResult.Yes Then
                ' The save uses the name of the profile being left, the one the form showed.
                CheckAndSaveSettings(sShownProfile)
            ElseIf iAnswer = MsgBoxResult.Cancel Then
                ' Cancel stays on the profile being left, with its edits.
                bSettingProfile = True
                ' sShownProfile is always in the list, even for a new unsaved profile, because
                ' CreateNewProfile adds it before recording it.
                cbProfile.SelectedItem = sShownProfile
                bSettingProfile = False
                Exit Sub
            End If
        End If

        bHasChanged = False ' switching profile now. current profile is saved and irrelevant to newly selected profile
        ' The chosen name is written as the registry default before the reload.
        ' ImportPriorProfiles follows the same order before calling Load_Form_Settings, which
        ' loads whatever SettingsProfile.LastUsedProfile names.
        RegistryManip.SaveRegSetting(SettingsProfile.REGISTRY_TR_BASEPATH, "Options", "DefaultProfile", cbProfile.Items(cbProfile.SelectedIndex))

        Load_Form_Settings()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub CreateNewProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateNewProfileToolStripMenuItem.Click
        CreateNewProfile()
    End Sub

    Private Sub RenameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameToolStripMenuItem.Click
        RenameProfile()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        DeleteProfile()
    End Sub

    ''' <summary>
    ''' This handler and the ones like it open a combo's list on a single click anywhere on the box.
    ''' </summary>
    Private Sub cbProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProfile.Click
        cbProfile.DroppedDown = True
    End Sub

    Private Sub cbProgressType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProgressType.Click
        cbProgressType.DroppedDown = True
    End Sub

    Private Sub cbTargetField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTargetField.Click
        cbTargetField.DroppedDown = True
    End Sub

    Private Sub cbCAMPercField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCAMPercField.Click
        cbCAMPercField.DroppedDown = True
    End Sub

    Private Sub cbEmptyNumberField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEmptyNumberField.Click
        cbEmptyNumberField.DroppedDown = True
    End Sub

    Private Sub cbEmptyTextField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEmptyTextField.Click
        cbEmptyTextField.DroppedDown = True
    End Sub

    Private Sub cbFloatField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFloatField.Click
        cbFloatField.DroppedDown = True
    End Sub

    Private Sub cbMSIDFIeld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMSIDFIeld.Click
        cbMSIDFIeld.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Saves and keeps the form open; any failed checks are shown by CheckAndSaveSettings itself.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToolStripMenuItem.Click
        CheckAndSaveSettings()

    End Sub

    ''' <summary>
    ''' Closes only after a successful save, so a failed check leaves the form open with the user's
    ''' values.
    ''' </summary>
    Private Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSettings.Click
        If CheckAndSaveSettings() Then Call Me.Close()
    End Sub

    ''' <summary>
    ''' One handler for all eight field combos. Any selection change made outside a load or reset
    ''' marks the profile as changed.
    ''' </summary>
    Private Sub CommonComboboxChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbTargetField.SelectedIndexChanged, cbProgressType.SelectedIndexChanged, cbIPTField.SelectedIndexChanged, cbFloatField.SelectedIndexChanged, cbEmptyTextField.SelectedIndexChanged, cbEmptyNumberField.SelectedIndexChanged, cbCAMPercField.SelectedIndexChanged, cbMSIDFIeld.SelectedIndexChanged
        If bIgnoreCbChange Then Exit Sub

        bHasChanged = True
    End Sub

    ''' <summary>
    ''' The same dirty marking for the two folder boxes and the two threshold boxes.
    ''' </summary>
    Private Sub CommonTextboxChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSaveLoc.TextChanged, txtTemplateLoc.TextChanged, txtThresh_Impact.TextChanged, txtThresh_Risk.TextChanged
        If bIgnoreTextChange Then Exit Sub

        bHasChanged = True
    End Sub

    Private Sub ConvertToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ConvertToolStripMenuItem.Click
        ImportPriorProfiles()
    End Sub

    Private Sub OpenFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenFolderToolStripMenuItem.Click
        OpenSettingsFileLocation()
    End Sub

#End Region

    ''' <summary>
    ''' Reloads the profile list on the main form so that profiles created, renamed, deleted or
    ''' imported here appear there, and loads the main form again from the current profile.
    ''' </summary>
    Private Sub frmSettings_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' Fires on every close, whether from Exit, the Save button or the window's close box, and
        ' pushes profile changes to the main form.
        LoadProfiles(mainForm)
        ' Runs after the list reload, so the main form loads its settings with the profile list
        ' already up to date.
        mainForm.Load_FormMain_Settings()
    End Sub
End Class
