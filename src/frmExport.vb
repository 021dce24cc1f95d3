Imports System.IO

''' <summary>
''' Exports the Milestones charts the user checks, one slide each in list order, to a new
''' PowerPoint presentation saved in the look-in folder. Look in and the subfolder box are kept in
''' the profile.
''' </summary>
Partial Public Class frmExport
    Private ReadOnly lvwColumnSorter As New ListViewColumnSorter
    Private settings As SettingsProfile

    Private Sub frmExport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        settings = SettingsProfile.Read(SettingsProfile.LastUsedProfile)
        If settings IsNot Nothing Then
            chkSubDir.Checked = settings.SubDir
            txtLookIn.Text = If(settings.LookIn <> "", settings.LookIn, settings.SaveLoc)
        End If
        lvCharts.ListViewItemSorter = lvwColumnSorter
        FillChartList()
    End Sub

    ''' <summary>
    ''' Lists the charts (the extension the add-in saves with) in the folder, and in its subfolders
    ''' when the box is checked.
    ''' </summary>
    Private Sub FillChartList()
        Dim oInfo As FileInfo
        Dim oItem As ListViewItem

        lvCharts.Items.Clear()
        If Not Directory.Exists(txtLookIn.Text) Or sMilesVersion = "" Then Exit Sub
        For Each sFile As String In Directory.GetFiles(txtLookIn.Text, "*" & sMilesVersion, If(chkSubDir.Checked, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
            oInfo = New FileInfo(sFile)
            oItem = lvCharts.Items.Add(oInfo.Name)
            oItem.SubItems.Add(oInfo.LastWriteTime.ToString())
            oItem.SubItems.Add(oInfo.Length & " bytes")
            oItem.Tag = sFile
        Next
    End Sub

    Private Sub LookIn_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles txtLookIn.TextChanged, chkSubDir.CheckedChanged
        FillChartList()
    End Sub

    ''' <summary>
    ''' A click on a new column sorts by it ascending, by the type in the column's Tag; a click on
    ''' the sorted column reverses the order.
    ''' </summary>
    Private Sub lvCharts_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lvCharts.ColumnClick
        If e.Column = lvwColumnSorter.SortColumn Then
            lvwColumnSorter.SortOrder = If(lvwColumnSorter.SortOrder = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.SortOrder = SortOrder.Ascending
        End If
        lvwColumnSorter.SortDataType = lvCharts.Columns(e.Column).Tag
        lvCharts.Sort()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Dim fbdLookIn As New FolderBrowserDialog
        fbdLookIn.Description = "Choose the folder that holds your Milestones charts."
        If Directory.Exists(txtLookIn.Text) Then fbdLookIn.SelectedPath = txtLookIn.Text
        If fbdLookIn.ShowDialog() = DialogResult.OK Then txtLookIn.Text = fbdLookIn.SelectedPath
    End Sub

    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        Dim oPowerPoint As Object
        Dim oPresentation As Object
        Dim oSlide As Object
        Dim sPresentation As String

10:     On Error GoTo ErrHandler

20:     If Not Directory.Exists(txtLookIn.Text) Then
30:         Call ShowMessage("The folder " & txtLookIn.Text & " does not exist.")
40:         Exit Sub
50:     ElseIf lvCharts.CheckedItems.Count = 0 Then
60:         Call ShowMessage("Please check the charts to export.")
70:         Exit Sub
80:     End If

90:     oPowerPoint = CreateObject("PowerPoint.Application")
100:    oPresentation = oPowerPoint.Presentations.Add()
110:    For Each oItem As ListViewItem In lvCharts.CheckedItems
120:        oSlide = oPresentation.Slides.Add(oPresentation.Slides.Count + 1, 12)
130:        oSlide.Shapes.AddOLEObject(FileName:=CStr(oItem.Tag))
140:    Next
150:    sPresentation = Path.Combine(txtLookIn.Text, "Task Review Charts " & Format(Now, "yyyy-MM-dd HHmmss") & ".pptx")
160:    oPresentation.SaveAs(sPresentation)
170:    oPresentation.Close()
180:    oPowerPoint.Quit()

190:    If settings IsNot Nothing Then
200:        settings.RetrieveReportOptions()
210:        settings.LookIn = txtLookIn.Text
220:        settings.SubDir = chkSubDir.Checked
230:        settings.Save()
240:    End If
250:    Call ShowMessage("The charts were exported to " & sPresentation)
260:    Exit Sub

ErrHandler:
270:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "btnExport_Click", "frmExport", "")
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
