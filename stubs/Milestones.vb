' Stand-in for Milestones Professional (ProgId "Milestones"), the charting program that can't be
' had here. A template (.MTP) is plain text of its own: one line per column, "ColumnTag|HeadingLine1|
' HeadingLine2". A saved chart is plain text a person can read: the headings, then one row per task,
' the cells separated by tabs.
Imports System.Reflection
Imports Microsoft.Win32

<ProgId("Milestones")>
Public Class Milestones
    Private lColumns As New List(Of String())
    Private ReadOnly dRows As New SortedDictionary(Of Integer, Dictionary(Of Integer, String))
    Private lOrder As List(Of Integer)
    Private iColumnCount As Integer = 10

    ''' <summary>
    ''' What the installer registers under HKLM\Software\Classes: the ProgID and the .mlp data file
    ''' extension. Mono keeps each key as a folder and lower-cases the names it makes, so there the
    ''' ProgID's folder is made again in its own case.
    ''' </summary>
    Public Shared Sub Register()
        Using oClasses As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Classes")
            oClasses.CreateSubKey("Milestones").Close()
            oClasses.CreateSubKey(".mlp").Close()
            Dim oHandle = GetType(RegistryKey).GetField("handle", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(oClasses)
            Dim oDir = oHandle?.GetType().GetField("Dir")
            If oDir IsNot Nothing Then Directory.CreateDirectory(Path.Combine(CStr(oDir.GetValue(oHandle)), "Milestones"))
        End Using
    End Sub

    Public Sub Use20Columns()
        iColumnCount = 20
    End Sub

    Public Sub Template(ByVal sFileName As String)
        lColumns = File.ReadAllLines(sFileName).Where(Function(s) Trim(s) <> "").Select(Function(s) (s & "||").Split("|"c)).Take(iColumnCount).ToList()
        dRows.Clear()
        lOrder = Nothing
    End Sub

    ''' <summary>ColumnTag, HeadingLine1 or HeadingLine2 of a column from 1; "" past the template's.</summary>
    Public Function GetColumnProperty(ByVal iColumn As Integer, ByVal sProperty As String) As String
        If iColumn < 1 Or iColumn > lColumns.Count Then Return ""
        Return lColumns(iColumn - 1)(Array.IndexOf({"ColumnTag", "HeadingLine1", "HeadingLine2"}, sProperty))
    End Function

    Public Sub SetCellValue(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal sValue As String)
        If Not dRows.ContainsKey(iRow) Then dRows(iRow) = New Dictionary(Of Integer, String)
        dRows(iRow)(iColumn) = sValue
        lOrder = Nothing
    End Sub

    ''' <summary>
    ''' Orders the rows by up to three columns (0 for none), each compared by its type: 0 Text,
    ''' 1 Numeric, 2 Currency, 3 Date.
    ''' </summary>
    Public Sub SortRows(ByVal iColumns As Object, ByVal iTypes As Object, ByVal bAscending As Boolean)
        Dim lKeys As New List(Of Integer)(dRows.Keys)
        Dim oCompare As Comparison(Of Integer) =
            Function(a, b)
                For k = 0 To UBound(iColumns)
                    If iColumns(k) > 0 Then
                        Dim iResult = CompareCells(Cell(a, iColumns(k)), Cell(b, iColumns(k)), iTypes(k))
                        If iResult <> 0 Then Return If(bAscending, iResult, -iResult)
                    End If
                Next
                Return a.CompareTo(b)
            End Function
        lKeys.Sort(oCompare)
        lOrder = lKeys
    End Sub

    Private Function Cell(ByVal iRow As Integer, ByVal iColumn As Integer) As String
        Dim sValue As String = ""
        dRows(iRow).TryGetValue(iColumn, sValue)
        Return If(sValue, "")
    End Function

    Private Shared Function CompareCells(ByVal sLeft As String, ByVal sRight As String, ByVal iType As Integer) As Integer
        Select Case iType
            Case 1, 2
                Return Val(Replace(Replace(sLeft, "$", ""), ",", "")).CompareTo(Val(Replace(Replace(sRight, "$", ""), ",", "")))
            Case 3
                If IsDate(sLeft) And IsDate(sRight) Then Return CDate(sLeft).CompareTo(CDate(sRight))
                Return IsDate(sLeft).CompareTo(IsDate(sRight))
        End Select
        Return String.Compare(sLeft, sRight, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub SaveAs(ByVal sFileName As String)
        Dim lLines As New List(Of String)
        Dim lUsed = Enumerable.Range(1, lColumns.Count).Where(Function(c) lColumns(c - 1)(0) <> "").ToList()
        lLines.Add(String.Join(vbTab, lUsed.Select(Function(c) Trim(lColumns(c - 1)(1) & " " & lColumns(c - 1)(2)))))
        For Each iRow In If(lOrder, dRows.Keys.ToList())
            lLines.Add(String.Join(vbTab, lUsed.Select(Function(c) Cell(iRow, c))))
        Next
        File.WriteAllLines(sFileName, lLines)
    End Sub

    Public Sub Close(Optional ByVal sMode As String = "")
        lColumns.Clear()
        dRows.Clear()
    End Sub
End Class
