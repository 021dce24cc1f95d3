Imports System.Reflection

Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers every modal dialog the code shows (message boxes, input boxes, file dialogs, forms),
''' keeping the text each one showed. The splash is left to close itself.
''' </summary>
Friend Class ModalDialogs
    Implements IDisposable
    Public ReadOnly Shown As New List(Of String)
    Public Answer As String = "OK"
    Public InputText As String
    ''' <summary>
    ''' A WinForms timer ticks on the UI message loop, which keeps running inside a modal dialog's
    ''' own loop, so the handler can answer while the code under test waits in ShowDialog or a
    ''' message box.
    ''' </summary>
    Private WithEvents oTimer As New Timer With {.Interval = 20}

    Public Sub New()
        oTimer.Start()
    End Sub

    Public ReadOnly Property AllText As String
        Get
            Return String.Join(vbLf, Shown)
        End Get
    End Property

    Private Sub oTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles oTimer.Tick
        ' The open modal forms are copied to a list first, because clicking a button closes forms
        ' and changes OpenForms during the loop.
        For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal And Not TypeOf x Is frmSplash).ToList()
            ' The window's text is recorded before anything is typed into it or clicked.
            Shown.Add(TextOf(f))
            Dim oControls = Descendants(f).ToList()
            If InputText IsNot Nothing Then
                ' AndAlso binds tighter than OrElse, so the target is the first TextBox, or the
                ' first ComboBox the user can type into; DropDownList combos are skipped.
                Dim oText = oControls.FirstOrDefault(Function(c) TypeOf c Is TextBox OrElse TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList)
                If oText IsNot Nothing Then oText.Text = InputText
            End If
            ' Mnemonic ampersands are ignored, so an Answer of "Yes" matches a button captioned
            ' "&Yes".
            Dim oButton = oControls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = Answer)
            Dim oResult As DialogResult = DialogResult.OK
            If oButton IsNot Nothing Then
                oButton.PerformClick()
            Else
                ' Without a matching button, Answer is parsed as a DialogResult name, so "Cancel"
                ' gives Cancel and any other text gives OK; setting DialogResult on a modal form
                ' closes it.
                If Not [Enum].TryParse(Answer, oResult) Then oResult = DialogResult.OK
                f.DialogResult = oResult
            End If
        Next
    End Sub

    Private Shared Function Descendants(ByVal c As Control) As IEnumerable(Of Control)
        ' Yields each control before its children, walking the whole tree depth first.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    Private Shared Function TextOf(ByVal f As Form) As String
        ' Message-box forms that keep their text in a private msgbox_text field have it added; for
        ' other forms that part is empty.
        Dim oField = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim sText = f.Text & vbLf & If(oField Is Nothing, "", CStr(oField.GetValue(f)))
        ' Each control is added as Name=Text, so tests can search for control names or captions.
        Return sText & vbLf & String.Join(vbLf, Descendants(f).Select(Function(c) c.Name & "=" & c.Text))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        oTimer.Stop()
    End Sub
End Class

''' <summary>
''' Each test starts from a clean profile store and registry, with the sample schedule open in the
''' Microsoft Project stand-in and Milestones registered, as the host example leaves things.
''' </summary>
Public MustInherit Class TestBase
    Protected Shared ReadOnly StubsDir As String = FindStubs()
    ''' <summary>
    ''' Every test instance gets its own GUID-named temporary folder, so saved output never collides
    ''' between tests.
    ''' </summary>
    Protected ReadOnly SaveDir As String = Path.Combine(Path.GetTempPath(), "TaskReviewCharts-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Project As New Microsoft.Office.Interop.MSProject.Application

    Protected Sub New()
        ' Passing False lets a missing key tree pass quietly on a first run.
        Registry.CurrentUser.DeleteSubKeyTree("Software\OBTEREL", False)
        If Directory.Exists(Common.AppDataBasePath) Then Directory.Delete(Common.AppDataBasePath, True)
        Milestones.Register()
        Directory.CreateDirectory(SaveDir)
        Project.FileOpen(Path.Combine(StubsDir, "Sample Schedule.txt"))
        ' Code under test reads the open project from Common.objProject, and the main form starts
        ' unset.
        Common.objProject = Project
        Common.oMainForm = Nothing
        Common.sMilesVersion = ".mlp"
    End Sub

    Private Shared Function FindStubs() As String
        Dim sDir = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries until a folder contains "stubs"; trimming the trailing
        ' slash matters, since GetDirectoryName of "a/b/" returns "a/b", whereas "a/b" gives "a".
        Do Until Directory.Exists(Path.Combine(sDir, "stubs"))
            sDir = Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        Return Path.Combine(sDir, "stubs")
    End Function

    Protected Function Field(ByVal sName As String) As String
        ' Returns the field constant as a string, the form in which profiles store their fields.
        Return CStr(Project.FieldNameToFieldConstant(sName))
    End Function

    ''' <summary>The sample's field choices, saved as the default profile.</summary>
    Protected Function SaveSampleProfile(Optional ByVal sName As String = "Default Profile", Optional ByVal sProgressType As String = "") As SettingsProfile
        Directory.CreateDirectory(SettingsProfile.SettingsDir)
        Dim oProfile As New SettingsProfile With {.ProfileName = sName, .TemplateLoc = Path.Combine(StubsDir, "Templates"), .SaveLoc = SaveDir,
            .IPTField = Field("Text1"), .MSIDField = Field("Text2"), .TargetField = Field("Date1"), .FloatField = Field("Text3"),
            .EmptyTextField = Field("Text4"), .EmptyNumberField = Field("Number1"), .CamPercField = Field("Number2"),
            .ProgressType = If(sProgressType = "", Field("% Complete"), sProgressType), .Threshold = "0", .TARThresh = "2"}
        oProfile.Save()
        Return oProfile
    End Function

    Protected Function ShowSettings() As frmSettings
        ' Each settings dialog gets a live main form, which ShowMain also places in
        ' Common.oMainForm.
        Dim oForm As New frmSettings With {.mainForm = ShowMain()}
        oForm.Show()
        Return oForm
    End Function

    Protected Shared Sub Choose(ByVal cb As ComboBox, ByVal sText As String)
        ' FindStringExact returns -1 when no item matches, which clears the selection instead of
        ' raising.
        cb.SelectedIndex = cb.FindStringExact(sText)
    End Sub

    ''' <summary>The sample's field choices, picked in the dialog as a user would.</summary>
    Protected Sub FillForm(ByVal oForm As frmSettings)
        oForm.txtTemplateLoc.Text = Path.Combine(StubsDir, "Templates")
        oForm.txtSaveLoc.Text = SaveDir
        Choose(oForm.cbMSIDFIeld, "Text2 (Milestone ID)")
        Choose(oForm.cbTargetField, "Date1 (Need Date)")
        Choose(oForm.cbIPTField, "Text1 (IPT)")
        Choose(oForm.cbFloatField, "Text3 (Float)")
        Choose(oForm.cbEmptyTextField, "Text4")
        Choose(oForm.cbEmptyNumberField, "Number1")
        Choose(oForm.cbCAMPercField, "Number2 (CAM % Complete)")
        Choose(oForm.cbProgressType, "% Complete")
        oForm.txtThresh_Impact.Text = "0"
        ' -2 is the risk threshold that later reads back as TARThresh.
        oForm.txtThresh_Risk.Text = "-2"
    End Sub

    Protected Function ShowMain() As frmMain
        Dim oForm As New frmMain
        Common.oMainForm = oForm
        oForm.Show()
        ' DoEvents processes pending load messages, so callers see the form fully loaded.
        System.Windows.Forms.Application.DoEvents()
        Return oForm
    End Function
End Class
