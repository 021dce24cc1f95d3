' Stand-in for Microsoft Project (Microsoft.Office.Interop.MSProject), the host program that loads
' the add-in and can't be had here. It keeps the tasks of schedules read from a plain text format
' of its own and offers only the members the add-in calls. It does not schedule: slack, dates and
' formulas are what the file holds.
'
' Schedule file: "Key=Value" lines (StatusDate, Property <name>=<value>, CustomName <field>=<name>),
' then a line "[Tasks]", a "|"-separated header of field names and one "|"-separated row per task.
' The Predecessors column lists task IDs separated by ",". An empty date reads as "NA".
Imports System.Globalization

Namespace Microsoft.Office.Interop.MSProject

    Public Enum PjFieldType
        pjTask = 0
    End Enum

    Public Enum PjCustomFieldAttribute
        pjFieldAttributeNone = 0
        pjFieldAttributeValueList = 1
        pjFieldAttributeFormula = 2
        pjFieldAttributeSummaryCalc = 3
    End Enum

    Public Enum PjSummaryCalc
        pjCalcNone = 0
        pjCalcFormula = 1
    End Enum

    Public Enum PjListOrder
        pjListOrderDefault = 0
    End Enum

    <ProgId("MSProject.Application")>
    Public Class Application
        Public Const MinutesPerDay As Integer = 480
        Private Shared ReadOnly FieldNames As List(Of String) = BuildFieldNames()
        Private ReadOnly Filters As New Dictionary(Of String, List(Of FilterCriterion))(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property Projects As New Projects
        Public Property ActiveProject As Project
        Public ReadOnly Property ActiveSelection As New Selection
        Public Property Calculation As Integer = -1
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True

        Private Shared Function BuildFieldNames() As List(Of String)
            Dim lNames As New List(Of String) From {"ID", "Unique ID", "Name", "Summary", "Outline Level", "Start", "Finish",
                "Actual Start", "Actual Finish", "Baseline Start", "Baseline Finish", "Duration", "% Complete",
                "Physical % Complete", "Total Slack", "Constraint Type", "Constraint Date", "Deadline", "Predecessors"}
            For i = 1 To 10
                lNames.AddRange({"Baseline" & i & " Start", "Baseline" & i & " Finish", "Date" & i, "Start" & i, "Finish" & i})
            Next
            For i = 1 To 30 : lNames.Add("Text" & i) : Next
            For i = 1 To 20 : lNames.Add("Number" & i) : Next
            Return lNames
        End Function

        ''' <summary>Field constants are this stand-in's own: 1 + the field's place in its list.</summary>
        Public Function FieldNameToFieldConstant(ByVal FieldName As String, Optional ByVal FieldType As PjFieldType = PjFieldType.pjTask) As Integer
            Dim iIndex = FieldNames.FindIndex(Function(s) String.Equals(s, FieldName, StringComparison.OrdinalIgnoreCase))
            If iIndex < 0 Then
                For Each oProject In Projects
                    For Each kv In oProject.CustomNames
                        If String.Equals(kv.Value, FieldName, StringComparison.OrdinalIgnoreCase) Then Return FieldNameToFieldConstant(kv.Key)
                    Next
                Next
                Throw New ArgumentException("The argument value is not valid: " & FieldName)
            End If
            Return iIndex + 1
        End Function

        Public Function FieldConstantToFieldName(ByVal Field As Long) As String
            If Field < 1 Or Field > FieldNames.Count Then Throw New ArgumentException("The argument value is not valid: " & Field)
            Return FieldNames(CInt(Field) - 1)
        End Function

        Public Function CustomFieldGetName(ByVal FieldID As Long) As String
            Dim sName As String = Nothing
            If ActiveProject IsNot Nothing AndAlso ActiveProject.CustomNames.TryGetValue(FieldConstantToFieldName(FieldID), sName) Then Return sName
            Return ""
        End Function

        Public Sub FileOpen(ByVal Name As String)
            ActiveProject = Project.Load(Me, Name)
            Projects.Add(ActiveProject)
            FilterApply("All Tasks")
        End Sub

        ''' <summary>
        ''' Save is ignored and nothing is ever written to the schedule file in this stub, unlike
        ''' Microsoft Project, whose FileClose saves, discards or prompts according to Save.
        ''' </summary>
        Public Sub FileClose(Optional ByVal Save As Object = Nothing)
            Projects.Remove(ActiveProject)
            ActiveProject = If(Projects.Count > 0, Projects.Item(Projects.Count), Nothing)
        End Sub

        Public Sub WindowActivate(Optional ByVal WindowName As Object = Nothing)
            ActiveProject = Projects.Item(WindowName)
        End Sub

        Public Sub OptionsEdit(Optional ByVal SpaceBeforeTimeLabels As Object = Nothing)
            If SpaceBeforeTimeLabels IsNot Nothing Then ActiveProject.SpaceBeforeTimeLabels = CBool(SpaceBeforeTimeLabels)
        End Sub

        ''' <summary>
        ''' This stub does nothing here because its slack and dates are whatever the file holds,
        ''' unlike Microsoft Project, where CalculateAll recalculates every open project's schedule.
        ''' </summary>
        Public Sub CalculateAll()
        End Sub

        ''' <summary>
        ''' This stub has an empty body and keeps no outline state, unlike Microsoft Project, which
        ''' expands every summary task in the view.
        ''' </summary>
        Public Sub OutlineShowAllTasks()
        End Sub

        ''' <summary>
        ''' Key1 is ignored and the shown tasks are always put in ID order in this stub, unlike
        ''' Microsoft Project, which sorts the view by the given key field.
        ''' </summary>
        Public Sub Sort(Optional ByVal Key1 As Object = Nothing)
            ActiveProject.ShownTasks.Sort(Function(a, b) a.ID.CompareTo(b.ID))
        End Sub

        ''' <summary>
        ''' Only the field name is checked here, and unknown names throw; the table itself is never
        ''' changed in this stub, unlike Microsoft Project, which creates or edits the named table's
        ''' columns.
        ''' </summary>
        Public Sub TableEdit(ByVal Name As String, ByVal TaskTable As Boolean, Optional ByVal Create As Object = Nothing, Optional ByVal OverwriteExisting As Object = Nothing,
                             Optional ByVal NewName As Object = Nothing, Optional ByVal FieldName As Object = Nothing, Optional ByVal NewFieldName As Object = Nothing,
                             Optional ByVal Title As Object = Nothing, Optional ByVal Width As Object = Nothing, Optional ByVal Align As Object = Nothing,
                             Optional ByVal ShowInMenu As Object = Nothing, Optional ByVal LockFirstColumn As Object = Nothing, Optional ByVal DateFormat As Object = Nothing,
                             Optional ByVal RowHeight As Object = Nothing, Optional ByVal ColumnPosition As Object = Nothing, Optional ByVal AlignTitle As Object = Nothing)
            If NewFieldName IsNot Nothing OrElse FieldName IsNot Nothing Then FieldNameToFieldConstant(If(NewFieldName, FieldName))
        End Sub

        ''' <summary>
        ''' This stub has an empty body, unlike Microsoft Project, which applies the named table to
        ''' the active view.
        ''' </summary>
        Public Sub TableApply(ByVal Name As String)
        End Sub

        ''' <summary>
        ''' Create starts the filter anew. Each call with a NewFieldName adds one criterion joined
        ''' to the one before by Operation; Parenthesis True opens a new group joined by Operation.
        ''' </summary>
        Public Sub FilterEdit(ByVal Name As String, ByVal TaskFilter As Boolean, Optional ByVal Create As Object = Nothing, Optional ByVal OverwriteExisting As Object = Nothing,
                              Optional ByVal Parenthesis As Object = Nothing, Optional ByVal NewName As Object = Nothing, Optional ByVal FieldName As Object = Nothing,
                              Optional ByVal NewFieldName As Object = Nothing, Optional ByVal Test As Object = Nothing, Optional ByVal Value As Object = Nothing,
                              Optional ByVal Operation As Object = Nothing, Optional ByVal ShowInMenu As Object = Nothing, Optional ByVal ShowSummaryTasks As Object = Nothing)
            ' ShowInMenu, ShowSummaryTasks, NewName and OverwriteExisting are ignored, so summary
            ' tasks are filtered like any other task in this stub, unlike Microsoft Project, which
            ' can show the summary tasks of passing tasks.
            If Create IsNot Nothing AndAlso CBool(Create) OrElse Not Filters.ContainsKey(Name) Then Filters(Name) = New List(Of FilterCriterion)
            Dim sField As String = If(CStr(NewFieldName) <> "", CStr(NewFieldName), CStr(FieldName))
            FieldNameToFieldConstant(sField)
            Filters(Name).Add(New FilterCriterion With {.FieldName = sField, .Test = LCase(CStr(Test)), .Value = CStr(Value),
                              .Operation = If(CStr(Operation) = "", "And", CStr(Operation)), .NewGroup = Parenthesis IsNot Nothing AndAlso CBool(Parenthesis)})
        End Sub

        ''' <summary>Shows the tasks that pass the filter; "All Tasks" shows every task.</summary>
        Public Sub FilterApply(ByVal Name As String)
            ActiveProject.ShownTasks = ActiveProject.Tasks.Where(Function(t) String.Equals(Name, "All Tasks", StringComparison.OrdinalIgnoreCase) OrElse Passes(t, Filters(Name))).ToList()
            ActiveSelection.Clear()
        End Sub

        ''' <summary>Criteria and groups are taken left to right.</summary>
        Private Function Passes(ByVal oTask As Task, ByVal lCriteria As List(Of FilterCriterion)) As Boolean
            Dim bResult As Boolean, bGroup As Boolean
            Dim sGroupOp As String = ""
            For i = 0 To lCriteria.Count - 1
                Dim c = lCriteria(i)
                Dim bTest = Matches(oTask.GetFieldText(c.FieldName), c.Test, c.Value)
                If i = 0 Then
                    bGroup = bTest
                ElseIf c.NewGroup Then
                    bResult = If(sGroupOp = "", bGroup, Join(bResult, sGroupOp, bGroup))
                    sGroupOp = c.Operation
                    bGroup = bTest
                Else
                    bGroup = Join(bGroup, c.Operation, bTest)
                End If
            Next
            Return If(sGroupOp = "", bGroup, Join(bResult, sGroupOp, bGroup))
        End Function

        Private Shared Function Join(ByVal bLeft As Boolean, ByVal sOperation As String, ByVal bRight As Boolean) As Boolean
            Return If(LCase(sOperation) = "or", bLeft Or bRight, bLeft And bRight)
        End Function

        ''' <summary>Compares as dates, then as numbers ("100%", "(5)" for -5), else as text.</summary>
        Public Shared Function Matches(ByVal sField As String, ByVal sTest As String, ByVal sValue As String) As Boolean
            If sTest = "contains" Then Return InStr(sField, sValue, CompareMethod.Text) > 0
            Dim iCompare As Integer
            Dim dLeft, dRight As Double
            Dim bDates = IsDate(sField) And IsDate(sValue)
            If bDates Then
                iCompare = Date.Compare(CDate(sField), CDate(sValue))
            ElseIf ToNumber(sField, dLeft) And ToNumber(sValue, dRight) Then
                iCompare = dLeft.CompareTo(dRight)
            ElseIf sTest <> "equals" And sTest <> "does not equal" And (IsDate(sField) Or IsDate(sValue)) Then
                Return False
            Else
                iCompare = String.Compare(sField, sValue, StringComparison.OrdinalIgnoreCase)
            End If
            Select Case sTest
                Case "equals" : Return iCompare = 0
                Case "does not equal" : Return iCompare <> 0
                Case "is greater than" : Return iCompare > 0
                Case "is greater than or equal to" : Return iCompare >= 0
                Case "is less than" : Return iCompare < 0
                Case "is less than or equal to" : Return iCompare <= 0
            End Select
            Throw New ArgumentException("Unknown test: " & sTest)
        End Function

        Private Shared Function ToNumber(ByVal sText As String, ByRef dValue As Double) As Boolean
            sText = Trim(Replace(sText, "%", ""))
            Dim bNegative = sText.StartsWith("(") And sText.EndsWith(")")
            If bNegative Then sText = sText.Substring(1, sText.Length - 2)
            If Not Double.TryParse(sText, NumberStyles.Float, CultureInfo.InvariantCulture, dValue) Then Return False
            If bNegative Then dValue = -dValue
            Return True
        End Function

        Public Sub SelectSheet()
            ActiveSelection.SetTasks(ActiveProject.ShownTasks)
        End Sub

        Public Sub SelectBeginning()
            ActiveSelection.SetTasks(ActiveProject.ShownTasks.Take(1))
        End Sub

        ''' <summary>
        ''' Row is ignored and the first shown task is always selected in this stub, unlike
        ''' Microsoft Project, which selects the given row.
        ''' </summary>
        Public Sub SelectRow(Optional ByVal Row As Object = Nothing)
            ActiveSelection.SetTasks(ActiveProject.ShownTasks.Take(1))
        End Sub

        ''' <summary>
        ''' Only the field id is checked here, and an id outside the list throws; no attribute or
        ''' summary setting is stored in this stub, unlike Microsoft Project, which applies them to
        ''' the custom field.
        ''' </summary>
        Public Sub CustomFieldProperties(ByVal FieldID As Long, ByVal Attribute As PjCustomFieldAttribute, ByVal SummaryCalc As PjSummaryCalc,
                                         Optional ByVal GraphicalIndicators As Object = Nothing, Optional ByVal AutomaticallyRolldownToAssn As Object = Nothing)
            FieldConstantToFieldName(FieldID)
        End Sub

        Public Sub CustomFieldPropertiesEx(ByVal FieldID As Long, ByVal Attribute As PjCustomFieldAttribute, Optional ByVal SummaryCalc As Object = Nothing,
                                           Optional ByVal GraphicalIndicators As Object = Nothing, Optional ByVal Required As Object = Nothing, Optional ByVal BehaveAsEnterprise As Object = Nothing)
            FieldConstantToFieldName(FieldID)
        End Sub

        ''' <summary>
        ''' The formula is discarded in this stub, so the field keeps the file's values, unlike
        ''' Microsoft Project, which sets the field to calculate from the formula.
        ''' </summary>
        Public Sub CustomFieldSetFormula(ByVal FieldID As Long, ByVal Formula As String)
            FieldConstantToFieldName(FieldID)
        End Sub

        Public Sub CustomFieldValueList(ByVal FieldID As Long, Optional ByVal ListDefault As Object = Nothing, Optional ByVal DefaultValue As Object = Nothing,
                                        Optional ByVal RestrictToList As Object = Nothing, Optional ByVal AppendNew As Object = Nothing,
                                        Optional ByVal Prompt As Object = Nothing, Optional ByVal ListOrder As Object = Nothing)
            FieldConstantToFieldName(FieldID)
        End Sub

        ''' <summary>Working time between two dates in minutes: weekdays of MinutesPerDay each.</summary>
        Public Function DateDifference(ByVal StartDate As Object, ByVal FinishDate As Object, Optional ByVal Calendar As Object = Nothing) As Integer
            ' Calendar, holidays and time of day are ignored, so 480 minutes are counted for each
            ' weekday, unlike Microsoft Project, which uses the project calendar's working time.
            ' For example, Friday to the next Monday gives 480.
            Dim dDay As Date = CDate(StartDate).Date
            Dim iDays As Integer
            Do While dDay < CDate(FinishDate).Date
                If dDay.DayOfWeek <> DayOfWeek.Saturday And dDay.DayOfWeek <> DayOfWeek.Sunday Then iDays += 1
                dDay = dDay.AddDays(1)
            Loop
            Return iDays * MinutesPerDay
        End Function

        ''' <summary>Minutes as days, such as "3 days".</summary>
        Public Function DurationFormat(ByVal Duration As Object, Optional ByVal Units As Object = Nothing) As String
            ' Units is ignored and the result is always in days with a full stop as the decimal
            ' mark in this stub, unlike Microsoft Project, which formats in the given or default
            ' units and the user's settings.
            Dim dDays As Double = CDbl(Duration) / MinutesPerDay
            Return dDays.ToString(CultureInfo.InvariantCulture) & If(dDays = 1, " day", " days")
        End Function
    End Class

    Friend Class FilterCriterion
        Public FieldName As String
        Public Test As String
        Public Value As String
        Public Operation As String
        Public NewGroup As Boolean
    End Class

    Public Class Projects
        Inherits List(Of Project)

        ''' <summary>By position from 1, or by name.</summary>
        Default Public Shadows ReadOnly Property Item(ByVal Index As Object) As Project
            Get
                If TypeOf Index Is String Then Return Find(Function(p) String.Equals(p.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return MyBase.Item(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Project
        Public Property Name As String
        Public Property StatusDate As Object = "NA"
        Public Property SpaceBeforeTimeLabels As Boolean
        Public Property DefaultDurationUnits As Integer = 7
        Public ReadOnly Property Tasks As New Tasks
        Public ReadOnly Property ViewList As New List(Of String) From {"Gantt Chart"}
        Public ReadOnly Property CustomDocumentProperties As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Property CustomNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend ShownTasks As New List(Of Task)
        Friend App As Application

        Public ReadOnly Property NumberOfTasks As Integer
            Get
                Return Tasks.Count
            End Get
        End Property

        Friend Shared Function Load(ByVal oApp As Application, ByVal sPath As String) As Project
            Dim oProject As New Project With {.App = oApp, .Name = Path.GetFileName(sPath)}
            Dim sHeader As String() = Nothing
            Dim dPredecessors As New Dictionary(Of Task, String)
            For Each sLine In File.ReadAllLines(sPath)
                If Trim(sLine) = "" Or sLine.StartsWith("#") Then Continue For
                If sLine = "[Tasks]" Then
                    sHeader = {}
                ElseIf sHeader Is Nothing Then
                    Dim sKey = Left(sLine, InStr(sLine, "=") - 1), sValue = Mid(sLine, InStr(sLine, "=") + 1)
                    If sKey = "StatusDate" Then
                        oProject.StatusDate = Date.Parse(sValue, CultureInfo.InvariantCulture)
                    ElseIf sKey.StartsWith("Property ") Then
                        oProject.CustomDocumentProperties(Mid(sKey, 10)) = sValue
                    ElseIf sKey.StartsWith("CustomName ") Then
                        oProject.CustomNames(Mid(sKey, 12)) = sValue
                    End If
                ElseIf sHeader.Length = 0 Then
                    sHeader = sLine.Split("|"c)
                    For Each sField In sHeader : oApp.FieldNameToFieldConstant(sField) : Next
                Else
                    Dim sCells = sLine.Split("|"c)
                    Dim oTask As New Task With {.Project = oProject}
                    For i = 0 To sHeader.Length - 1
                        oTask.Values(sHeader(i)) = If(i < sCells.Length, Trim(sCells(i)), "")
                    Next
                    oTask.Values("Unique ID") = If(oTask.Values.ContainsKey("Unique ID"), oTask.Values("Unique ID"), oTask.Values("ID"))
                    dPredecessors(oTask) = oTask.GetFieldText("Predecessors")
                    oProject.Tasks.Add(oTask)
                End If
            Next
            For Each kv In dPredecessors
                For Each sID In kv.Value.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                    kv.Key.PredecessorTasks.Add(oProject.Tasks.Item(CInt(sID)))
                Next
            Next
            oProject.ShownTasks = oProject.Tasks.ToList()
            Return oProject
        End Function
    End Class

    Public Class Tasks
        Inherits List(Of Task)

        Public Sub New(Optional ByVal oTasks As IEnumerable(Of Task) = Nothing)
            If oTasks IsNot Nothing Then AddRange(oTasks)
        End Sub

        ''' <summary>By task ID.</summary>
        Default Public Shadows ReadOnly Property Item(ByVal Index As Object) As Task
            Get
                Return Find(Function(t) t.ID = CInt(Index))
            End Get
        End Property

        Public ReadOnly Property UniqueID(ByVal Index As Object) As Task
            Get
                Return Find(Function(t) t.UniqueID = CInt(Index))
            End Get
        End Property
    End Class

    Public Class Selection
        Private oTasks As Tasks

        ''' <summary>Nothing when no row is selected, as the host gives it.</summary>
        Public ReadOnly Property Tasks As Tasks
            Get
                Return oTasks
            End Get
        End Property

        Friend Sub SetTasks(ByVal lTasks As IEnumerable(Of Task))
            oTasks = If(lTasks.Any(), New Tasks(lTasks), Nothing)
        End Sub

        Friend Sub Clear()
            oTasks = Nothing
        End Sub
    End Class

    Public Class Task
        Friend ReadOnly Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend Project As Project
        Public ReadOnly Property PredecessorTasks As New List(Of Task)

        ''' <summary>The field's text, as the host shows it; dates as M/d/yyyy, an empty date as "NA".</summary>
        Friend Function GetFieldText(ByVal sField As String) As String
            Dim sValue As String = Nothing
            Values.TryGetValue(sField, sValue)
            Dim bDate = sField Like "*Start*" Or sField Like "*Finish*" Or sField Like "Date#*" Or sField Like "Deadline" Or sField Like "Constraint Date"
            If bDate And sValue = "" Then Return "NA"
            ' Dates always come out as M/d/yyyy in this stub, unlike Microsoft Project, which
            ' shows them in the date format set in its options.
            If bDate Then Return Date.Parse(sValue, CultureInfo.InvariantCulture).ToString("M/d/yyyy", CultureInfo.InvariantCulture)
            If sField = "Summary" And sValue = "" Then Return "No"
            If sField = "% Complete" Then Return CStr(Val(sValue)) & "%"
            Return If(sValue, "")
        End Function

        Public Function GetField(ByVal FieldID As Long) As String
            Return GetFieldText(Project.App.FieldConstantToFieldName(FieldID))
        End Function

        Public Sub SetField(ByVal FieldID As Long, ByVal Value As String)
            Values(Project.App.FieldConstantToFieldName(FieldID)) = Value
        End Sub

        Private Function GetDate(ByVal sField As String) As Object
            Dim sText = GetFieldText(sField)
            Return If(sText = "NA", CObj("NA"), CObj(Date.Parse(sText, CultureInfo.InvariantCulture)))
        End Function

        Public ReadOnly Property ID As Integer
            Get
                Return CInt(Values("ID"))
            End Get
        End Property
        Public ReadOnly Property UniqueID As Integer
            Get
                Return CInt(Values("Unique ID"))
            End Get
        End Property
        Public ReadOnly Property Summary As Boolean
            Get
                Return GetFieldText("Summary") = "Yes"
            End Get
        End Property
        Public ReadOnly Property PercentComplete As Integer
            Get
                Return CInt(Val(GetFieldText("% Complete")))
            End Get
        End Property
        Public ReadOnly Property Start As Object
            Get
                Return GetDate("Start")
            End Get
        End Property
        Public ReadOnly Property Finish As Object
            Get
                Return GetDate("Finish")
            End Get
        End Property
        Public ReadOnly Property ActualStart As Object
            Get
                Return GetDate("Actual Start")
            End Get
        End Property
        Public ReadOnly Property ActualFinish As Object
            Get
                Return GetDate("Actual Finish")
            End Get
        End Property
        Public ReadOnly Property BaselineStart As Object
            Get
                Return GetDate("Baseline Start")
            End Get
        End Property
        Public ReadOnly Property BaselineFinish As Object
            Get
                Return GetDate("Baseline Finish")
            End Get
        End Property
        Public Property ConstraintType As Object
            Get
                ' The constraint is returned as its name text in this stub, unlike Microsoft
                ' Project, whose ConstraintType gives a PjConstraint number.
                Dim sType = GetFieldText("Constraint Type")
                Return If(sType = "", "As Soon As Possible", sType)
            End Get
            Set(value As Object)
                Values("Constraint Type") = CStr(value)
            End Set
        End Property
        Public Property ConstraintDate As Object
            Get
                Return GetDate("Constraint Date")
            End Get
            Set(value As Object)
                Values("Constraint Date") = If(IsDate(value), CDate(value).ToString("M/d/yyyy", CultureInfo.InvariantCulture), "")
            End Set
        End Property
    End Class
End Namespace
