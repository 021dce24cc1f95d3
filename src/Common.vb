Imports System.IO
Imports Microsoft.Office.Interop

''' <summary>
''' The add-in's globals and the helpers every form and module shares.
''' </summary>
Module Common
    Private Const APPTITLE As String = "OBTEREL Task Review 2024"
    Private Const SUPPORTEMAIL As String = "support@vendor.example"

#Region "Globals"
    Public objProject As MSProject.Application
    Public oMainForm As frmMain

    Public sMSIDField As String
    Public sTargetField As String
    Public sIPTField As String
    Public sFloatField As String
    Public sEmptyTextField As String
    Public sEmptyNumberField As String
    Public sCAMPercField As String
    Public sProgressType As String

    Public iMSIDFieldID As Long
    Public iIPTFieldID As Long
    Public iFloatFieldID As Long
    Public iEmptyTextFieldID As Long
    Public iEmptyNumberFieldID As Long
    Public iCAMPercFieldID As Long

    Public iOptRptType As Integer
    Public iOptSA As Integer
    Public sPMThreshold As String
    Public iCalculationMode As Integer

    Public sLADate As String
    Public sStatusDate As String
    Public sTARThresh As String
    Public sSaveLocation As String
    Public sTemplateLocation As String
    Public sMilesTemplate As String
    Public sReportName As String
    Public sMilesVersion As String
    Public sCurrentFile As String
    Public sPeriodVarianceFile As String
    Public sUpdatePage As String = ""
    Public sAppEXEName As String

    Public bOptSpaceBeforeTimeLabel As Boolean
    Public bMilesInstalled As Boolean
    Public bSettingProfile As Boolean
    Public bProductUpdate As Boolean
    Public GetCustomDocPropOnStartup As Boolean

    ''' <summary>Template columns, rows 1 to 20: column tag, "custom" or "standard", field id.</summary>
    Public vColumns As Object(,)
    ''' <summary>Constrained milestones, rows from 1: ID, old constraint type, old constraint date.</summary>
    Public vMilestones As Object(,)
    Public IPTArr() As String

    Public Structure Handoff
        Public ID As Long
        Public ParseVal As String
    End Structure
    Public HandoffArr() As Handoff

    Public Enum ReportType
        LineRpt = 0
        MilestoneRpt = 2
    End Enum

    Public Enum BaselineSA
        LastViewed = 1
    End Enum
#End Region

#Region "Messages and forms"
    Public Sub ShowError(ByVal sLine As String, ByVal sDescription As String, ByVal sProcedure As String, ByVal sModule As String, ByVal sStatus As String)
        Dim frmMyError As New frmError

        frmMyError.lblLineNumber.Text = sLine
        frmMyError.lblDescription.Text = sDescription
        frmMyError.lblProcedure.Text = sProcedure
        frmMyError.lblModule.Text = sModule
        frmMyError.lblStatus.Text = sStatus
        frmMyError.ShowDialog()
    End Sub

    Public Sub ShowMessage(ByVal sMsg As String)
        MsgBox(sMsg, MsgBoxStyle.OkOnly, APPTITLE)
    End Sub

    Public Sub StatBar(ByVal sText As String)
        If oMainForm IsNot Nothing Then oMainForm.tsslStatus.Text = sText
    End Sub

    ''' <summary>
    ''' Shows the dialog modally, centred over the main window.
    ''' </summary>
    Public Sub ShowAndPositionForm(ByVal frm As Form)
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowDialog(oMainForm)
    End Sub

    ''' <summary>
    ''' Fills the form's cbProfile with the profile files and selects the last used profile, with
    ''' bSettingProfile raised so that no profile switch fires.
    ''' </summary>
    Public Sub LoadProfiles(ByVal frm As Form)
        Dim sFiles() As String = {}
        Dim cbProfile As ComboBox = frm.Controls.Find("cbProfile", True)(0)

        bSettingProfile = True
        cbProfile.Items.Clear()
        If Directory.Exists(SettingsProfile.SettingsDir) Then sFiles = Directory.GetFiles(SettingsProfile.SettingsDir, "*.xml")
        Array.Sort(sFiles, StringComparer.OrdinalIgnoreCase)
        For Each sFile As String In sFiles
            cbProfile.Items.Add(Path.GetFileNameWithoutExtension(sFile))
        Next
        If cbProfile.FindStringExact(SettingsProfile.LastUsedProfile) < 0 Then cbProfile.Items.Add(SettingsProfile.LastUsedProfile)
        cbProfile.SelectedIndex = cbProfile.FindStringExact(SettingsProfile.LastUsedProfile)
        bSettingProfile = False
    End Sub
#End Region

#Region "Fields"
    Public Function SafeFieldConstToFieldName(ByVal app As Object, ByVal value As Object) As String
        On Error GoTo ErrHandler
        SafeFieldConstToFieldName = ""
        If CStr(value) <> "" Then SafeFieldConstToFieldName = app.FieldConstantToFieldName(CLng(value))
        Exit Function
ErrHandler:
        SafeFieldConstToFieldName = ""
    End Function

    Public Function SafeFieldNameToFieldConst(ByVal app As Object, ByVal name As String) As String
        On Error GoTo ErrHandler
        SafeFieldNameToFieldConst = ""
        If name <> "" Then SafeFieldNameToFieldConst = CStr(app.FieldNameToFieldConstant(name, MSProject.PjFieldType.pjTask))
        Exit Function
ErrHandler:
        SafeFieldNameToFieldConst = ""
    End Function

    ''' <summary>
    ''' The list text of a field: "Text1 (IPT)" where the schedule names Text1 "IPT", else the name.
    ''' </summary>
    Public Function GetCustomName(ByVal sField As String) As String
        Dim sCustom As String = ""

        On Error Resume Next
        sCustom = objProject.CustomFieldGetName(objProject.FieldNameToFieldConstant(sField, MSProject.PjFieldType.pjTask))
        On Error GoTo 0

        If sCustom <> "" Then
            GetCustomName = sField & " (" & sCustom & ")"
        Else
            GetCustomName = sField
        End If
    End Function

    ''' <summary>
    ''' The field name back out of GetCustomName's text.
    ''' </summary>
    Public Function parseFieldName(ByVal sText As String) As String
        If InStr(sText, " (") > 0 Then
            parseFieldName = Left(sText, InStr(sText, " (") - 1)
        Else
            parseFieldName = sText
        End If
    End Function

    ''' <summary>
    ''' The field id of a template column tag, 0 when the tag is not a field.
    ''' </summary>
    Public Function Get_MSP_FIELDID(ByVal sTag As String) As Long
        On Error GoTo ErrHandler
        Get_MSP_FIELDID = 0
        If sTag <> "" Then Get_MSP_FIELDID = objProject.FieldNameToFieldConstant(sTag, MSProject.PjFieldType.pjTask)
        Exit Function
ErrHandler:
        Get_MSP_FIELDID = 0
    End Function

    ''' <summary>
    ''' One line for each field chosen more than once in slots 1 to 7; "" when there is none.
    ''' </summary>
    Public Function DupFieldCk(ByVal sFields() As String) As String
        Dim i As Integer, j As Integer
        Dim sMsg As String = ""

        For i = 1 To 7
            For j = 1 To i - 1
                If sFields(i) <> "" And sFields(i) = sFields(j) Then
                    If InStr(sMsg, "-- The field " & sFields(i) & " ") = 0 Then
                        sMsg = sMsg & vbNewLine & "-- The field " & sFields(i) & " is chosen more than once"
                    End If
                    Exit For
                End If
            Next j
        Next i
        DupFieldCk = sMsg
    End Function

    Public Function GetCustomDocumentProperty(ByVal sName As String) As String
        On Error GoTo ErrHandler
        GetCustomDocumentProperty = objProject.ActiveProject.CustomDocumentProperties(sName)
        Exit Function
ErrHandler:
        GetCustomDocumentProperty = ""
    End Function
#End Region

#Region "Files"
    ' The characters Windows forbids in file names, whatever the machine's own rules.
    Private Const INVALIDFILECHARS As String = "\/:*?""<>|"

    Public Function IsValidFullFileName(ByVal sDir As String, ByVal sFile As String) As Boolean
        If Trim(sFile) = "" Or ClearInvalidFilenameChars(sFile, "") <> sFile Then Return False
        Return Len(Path.Combine(sDir, sFile)) < 260
    End Function

    Public Function ClearInvalidFilenameChars(ByVal sName As String, ByVal sWith As String) As String
        For Each cInvalid As Char In INVALIDFILECHARS & New String(Path.GetInvalidFileNameChars())
            sName = sName.Replace(cInvalid.ToString(), sWith)
        Next
        Return sName
    End Function

    ''' <summary>
    ''' True when another process holds the file.
    ''' </summary>
    Public Function IsFileOpen(ByVal sPath As String) As Boolean
        Try
            Using oStream As New FileStream(sPath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
            Return False
        Catch ex As IOException
            Return True
        End Try
    End Function

    Public Function GetProgFiles() As String
        If Environment.Is64BitOperatingSystem Then Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
        Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
    End Function

    Public Function GetCommonDocuments() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
    End Function

    Public ReadOnly Property AppDataBasePath As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "OBTEREL", "Task Review 2024")
        End Get
    End Property
#End Region

#Region "Support and licence"
    ''' <summary>
    ''' A new mail to support holding the report, one "^"-ended field a line.
    ''' </summary>
    Public Sub SendError(ByVal sText As String)
        Process.Start("mailto:" & SUPPORTEMAIL & "?subject=" & Uri.EscapeDataString(APPTITLE & " Error Report") &
                      "&body=" & Uri.EscapeDataString(Replace(sText, "^", vbNewLine)))
    End Sub

    ''' <summary>
    ''' Each two hex digits become one character.
    ''' </summary>
    Public Function hex2ascii(ByVal sHex As String) As String
        Dim i As Integer
        Dim sResult As New System.Text.StringBuilder

        For i = 1 To Len(sHex) - 1 Step 2
            sResult.Append(ChrW(CInt("&H" & Mid(sHex, i, 2))))
        Next
        hex2ascii = sResult.ToString()
    End Function

    ''' <summary>
    ''' The licence file's keyed stream cipher: the same call encrypts and decrypts, whatever iMode.
    ''' </summary>
    Public Function EnDeCrypt(ByVal sText As String, ByVal sKey As String, ByVal iMode As Integer) As String
        Dim iBox(255) As Integer
        Dim i As Integer, j As Integer, k As Integer, iSwap As Integer
        Dim sResult As New System.Text.StringBuilder

        For i = 0 To 255
            iBox(i) = i
        Next
        For i = 0 To 255
            j = (j + iBox(i) + AscW(sKey(i Mod Len(sKey)))) Mod 256
            iSwap = iBox(i) : iBox(i) = iBox(j) : iBox(j) = iSwap
        Next
        i = 0 : j = 0
        For k = 0 To Len(sText) - 1
            i = (i + 1) Mod 256
            j = (j + iBox(i)) Mod 256
            iSwap = iBox(i) : iBox(i) = iBox(j) : iBox(j) = iSwap
            sResult.Append(ChrW((AscW(sText(k)) And 255) Xor iBox((iBox(i) + iBox(j)) Mod 256)))
        Next
        EnDeCrypt = sResult.ToString()
    End Function

    ''' <summary>
    ''' True only for an active licence ("Active|n", n not 0, on the licence file's first line);
    ''' otherwise the user is told and False returned.
    ''' </summary>
    Public Function checkActivation() As Boolean
        Dim sPath As String = GetCommonDocuments() & "\OBTEREL Tools\TaskReview2024.OAK"
        Dim sLine As String

        checkActivation = False
        If File.Exists(sPath) Then
            sLine = EnDeCrypt(hex2ascii(Split(File.ReadAllText(sPath), vbNewLine)(0)), "TaskReview2024", 0)
            If InStr(sLine, "Active|") > 0 AndAlso IsNumeric(Split(sLine, "|")(1)) Then
                checkActivation = CInt(Split(sLine, "|")(1)) <> 0
            End If
        End If

        If Not checkActivation Then
            ShowMessage("Task Review 2024 is not activated. Please contact " & SUPPORTEMAIL & " to activate your licence.")
        End If
    End Function
#End Region
End Module
