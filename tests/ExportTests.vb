Imports System.Reflection

''' <summary>
''' ExportTests drives frmExport through the same entry points a user has: showing the dialog,
''' checking boxes, clicking column headers and the Export button.
''' </summary>
Public Class ExportTests
    Inherits TestBase

    ''' <summary>
    ''' Opens the export dialog without a modal loop, so a test can set its controls and read its
    ''' chart list while it stays open.
    ''' </summary>
    Private Function ShowExport() As frmExport
        Dim oForm As New frmExport
        oForm.Show()
        Return oForm
    End Function

    ''' <summary>Two charts in the save folder and one, the largest, in a subfolder.</summary>
    Private Sub MakeCharts()
        ' The three .mlp files differ in size (2, 4 and 8 bytes) and in write time, with b oldest
        ' and smallest and C newest and largest, so either a size or a time column orders them b,
        ' A, C; notes.txt is a file the list must leave out.
        SaveSampleProfile()
        Directory.CreateDirectory(Path.Combine(SaveDir, "March"))
        File.WriteAllText(Path.Combine(SaveDir, "b - MFG.mlp"), "ID")
        File.WriteAllText(Path.Combine(SaveDir, "A - ENG.mlp"), "ID" & vbLf & "4")
        File.WriteAllText(Path.Combine(SaveDir, "March", "C - TST.mlp"), "ID" & vbLf & "7" & vbLf & "11")
        File.SetLastWriteTime(Path.Combine(SaveDir, "b - MFG.mlp"), #1/2/2024#)
        File.SetLastWriteTime(Path.Combine(SaveDir, "A - ENG.mlp"), #1/10/2024#)
        File.WriteAllText(Path.Combine(SaveDir, "notes.txt"), "not a chart")
    End Sub

    Private Shared Function Names(ByVal oForm As frmExport) As String
        Return String.Join(",", oForm.lvCharts.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Function

    Private Shared Sub ClickColumn(ByVal oForm As frmExport, ByVal iColumn As Integer)
        ' Calls the protected OnColumnClick through reflection, which raises ColumnClick just as a
        ' header click does.
        GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oForm.lvCharts, {New ColumnClickEventArgs(iColumn)})
    End Sub

    <Fact>
    Public Sub ChartList_WithAndWithoutSubfolders_SortsEachColumnByItsType()
        MakeCharts()
        Dim oForm = ShowExport()
        Assert.Equal(SaveDir, oForm.txtLookIn.Text)
        ' The list starts sorted by name with case ignored, so A comes before b, and the subfolder
        ' chart appears only once chkSubDir is checked.
        Assert.Equal("A - ENG.mlp,b - MFG.mlp", Names(oForm))
        oForm.chkSubDir.Checked = True
        Assert.Equal("A - ENG.mlp,b - MFG.mlp,C - TST.mlp", Names(oForm))
        ClickColumn(oForm, 2)
        Assert.Equal("b - MFG.mlp,A - ENG.mlp,C - TST.mlp", Names(oForm))
        ' A second click on the same column reverses the order, while a click on another column
        ' starts that column ascending.
        ClickColumn(oForm, 2)
        Assert.Equal("C - TST.mlp,A - ENG.mlp,b - MFG.mlp", Names(oForm))
        ClickColumn(oForm, 1)
        Assert.Equal("b - MFG.mlp,A - ENG.mlp,C - TST.mlp", Names(oForm))
        ClickColumn(oForm, 0)
        Assert.Equal("A - ENG.mlp,b - MFG.mlp,C - TST.mlp", Names(oForm))
        oForm.Close()
    End Sub

    <Fact>
    Public Sub Export_SavesTheCheckedChartsInListOrder()
        MakeCharts()
        Using oDialogs As New ModalDialogs
            Dim oForm = ShowExport()
            oForm.btnExport.PerformClick()
            Assert.Contains("Please check the charts to export.", oDialogs.AllText)
            oForm.chkSubDir.Checked = True
            ' The list is already ascending by name, so this click reverses it to C, b, A; items 0
            ' and 2 are then C and A, and the slides follow that order.
            ClickColumn(oForm, 0)
            oForm.lvCharts.Items(0).Checked = True
            oForm.lvCharts.Items(2).Checked = True
            oForm.btnExport.PerformClick()
            oForm.Close()
            Assert.Contains("The charts were exported to", oDialogs.AllText)
        End Using
        Dim sPresentation = Directory.GetFiles(SaveDir, "*.pptx").Single()
        Assert.Equal({"Slide 1: " & Path.Combine(SaveDir, "March", "C - TST.mlp"), "Slide 2: " & Path.Combine(SaveDir, "A - ENG.mlp")}, File.ReadAllLines(sPresentation))
        ' Look in and the subfolder box come back when the dialog reopens.
        Dim oAgain = ShowExport()
        Assert.True(oAgain.chkSubDir.Checked)
        Assert.Equal(3, oAgain.lvCharts.Items.Count)
        oAgain.Close()
    End Sub
End Class
