Imports Microsoft.Office.Interop.MSProject

Module Main
    Private Const DATEFORMAT As String = "MM/dd/yy"

    ''' <summary>
    ''' Undoes setDisplayAndSetControls from the values it saved. If that function did not run
    ''' first, whatever iCalculationMode and bOptSpaceBeforeTimeLabel hold is applied. An empty
    ''' sPeriodVarianceFile skips the close. The close happens before alerts are turned back on.
    ''' </summary>
    Public Function restoreDisplayAndControls()
        '******************************************************************
        'Purpose: Restore Microsoft Office Settings after processing
        'Inputs:  none
        'Outputs: none
        'Calls:   StatBar
        'Effects: Period variance file is closed
        '         Alerts on
        '         Screen updating on
        '         Calculation - Restore from iCalculationMode
        '         SpaceBeforeTimeLabels - Restore from bOptSpaceBeforeTimeLabel
        'Written: January 18, 1996
        'Updated: September 29, 2016 - Remove deprecated code & Check MSOProject deprecated code
        '******************************************************************
10:     On Error GoTo ErrHandler
20:
30:
40:     If sPeriodVarianceFile <> "" Then
50:         objProject.WindowActivate(sPeriodVarianceFile)
60:         objProject.FileClose()
70:
        End If

80:     objProject.DisplayAlerts = True

90:     objProject.ScreenUpdating = True
100:    StatBar("")
110:    objProject.Calculation = iCalculationMode

120:    objProject.OptionsEdit(SpaceBeforeTimeLabels:=bOptSpaceBeforeTimeLabel)

130:    On Error GoTo 0
140:    Exit Function

' Erl reports the numeric label of the failing statement, so the labels must stay on the lines.
ErrHandler:
150:    Call ShowError(CStr(Erl), CStr(Err.Number) + "-" + Err.Description, "restoreDisplayAndControls", "Main", "")
    End Function

    ''' <summary>
    ''' The current calculation mode and SpaceBeforeTimeLabels are saved before they are changed,
    ''' for restoreDisplayAndControls to put back. Swapping those steps would save the altered
    ''' values. With calculation off, CalculateAll is the only recalculation. Returns True only if
    ''' every step ran.
    ''' </summary>
    Public Function setDisplayAndSetControls() As Boolean
        '******************************************************************
        'Purpose: Modifies MS Office Settings prior to processing
        'Inputs:  none
        'Outputs: iCalculationMode, bOptSpaceBeforeTimeLabel
        'Calls:   StatBar
        'Effects: Calculation off
        '         SpaceBeforeTimeLabels = True
        '         Project recalculated
        '         Alerts off, screen updating off
        '         Tasks sorted by ID
        'Written: August 30, 1995
        'Updated: September 29, 2016 - Remove deprecated code & Check MSOProject deprecated code
        '******************************************************************
10:     On Error GoTo ErrHandler

20:     setDisplayAndSetControls = False

        'Get MS Project calculation mode
30:     iCalculationMode = objProject.Calculation

        'Turn off calculation
40:     objProject.Calculation = False

        'Get the Space before Time Labels
50:     bOptSpaceBeforeTimeLabel = CBool(objProject.ActiveProject.SpaceBeforeTimeLabels)

        'Set SpaceBeforeTimeLabels to True
60:     If Not bOptSpaceBeforeTimeLabel Then objProject.OptionsEdit(SpaceBeforeTimeLabels:=True)

        'Recalculate the project
70:     StatBar("Calculating")
80:     objProject.CalculateAll()


        'Turn alerts and screen updating off
90:     objProject.DisplayAlerts = False
100:    objProject.ScreenUpdating = False
110:    objProject.Sort("ID")

120:    setDisplayAndSetControls = True

130:    On Error GoTo 0
140:    Exit Function

' The return value stays False, as set at label 20. The saved settings may be only partly
' captured.
ErrHandler:
150:    Call ShowError(CStr(Erl), CStr(Err.Number) + "-" + Err.Description, "setDisplayAndSetControls", "Main", "")
    End Function

    ''' <summary>
    ''' Every error from OutlineShowAllTasks is ignored.
    ''' </summary>
    Public Sub Do_OutlineShowAllTasks()
        'This procedure expands the outline to show all tasks in a project
        '10 Sep 91   07:30 pm       2.0 Release*
10:     On Error Resume Next

20:     objProject.OutlineShowAllTasks()
    End Sub

    ''' <summary>
    ''' The first TableEdit creates or overwrites "TaskReviewTable" with ID as its locked first
    ''' column. Each later call appends one column, so the order of the calls is the order of the
    ''' columns. SetTable has no error handler, so an unknown field name raises into the caller's
    ''' handler.
    ''' </summary>
    Public Function SetTable()

        'This procedure sets the table for refinement

        objProject.TableEdit("TaskReviewTable", True, True, True, , "ID", , "", 10, 2, False, True, 255, 1, , 1)
        objProject.TableEdit("TaskReviewTable", True, , , , , sMSIDField, "", 10, 2, , False, 255, 1, , 1)
        objProject.TableEdit("TaskReviewTable", True, , , , , "Finish", "", 10, 2, , False, 255, 1, , 1)
        objProject.TableEdit("TaskReviewTable", True, , , , , "Constraint Type", "", 10, 2, , False, 255, 1, , 1)
        objProject.TableEdit("TaskReviewTable", True, , , , , sTargetField, "", 10, 2, , False, 255, 1, , 1)
        objProject.TableEdit("TaskReviewTable", True, , , , , "Total Slack", "", 10, 2, , True, 255, 1, , 1)
        objProject.TableEdit("TaskReviewTable", True, , , , , sFloatField, "Set Float", 10, 2, , True, 255, 1, , 1)

        ' Applying the table is what SelectSheet in Set_Milestones then selects across.
        objProject.TableApply("TaskReviewTable")
    End Function

    ''' <summary>
    ''' Constrains each unfinished, non-summary task that has text in sMSIDField to Finish No Later
    ''' Than its sTargetField date. The "is greater than" test against spaces keeps non-blank text
    ''' only. vMilestones is dimensioned to the selection count. Row 0 is unused and rows start at
    ''' 1, so four tasks give rows 0 to 4, with 1 to 4 filled. Each row holds ID, old constraint
    ''' type and old constraint date. Tasks without a date get empty strings, which
    ''' Restore_Milestones skips. Calculation stays off while the constraints change and is turned
    ''' on only at the end. When no records are found, the function returns False and calculation is
    ''' left off.
    ''' </summary>
    Public Function Set_Milestones() As Boolean
        '******************************************************************
        'Purpose: Sets the major milestones to have a finish
        '         no later than constraint with a date equal to
        '         the brought forward - scheduled data.
        'Inputs:  none
        'Outputs: vMilestones
        'Calls:   SetTable, AreThereRecords, ShowMessage
        '         StatBar, CopyFloat
        'Effects: Milestones are constrained
        'Written: January 18, 1996
        'Updated: September 29, 2016 - Remove deprecated code & Check MSOProject deprecated code
        '******************************************************************
10:     On Error GoTo ErrHandler

20:     Set_Milestones = False

        'Turn off Calculation
30:     objProject.Calculation = False

        'Set Table - Table not used in this procedure
40:     SetTable()

        'Filter Project for all tasks with a non null MSID value and need date value
50:     objProject.FilterEdit("TaskReviewFilter", True, True, True, , , sMSIDField, , "is greater than", "                  ", , False, False)
60:     objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
70:     objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
80:     objProject.FilterApply("TaskReviewFilter")

        'Check to make sure that there are some records to process
90:     If AreThereRecords() Then

            'Select All activities in filtered list
100:        objProject.SelectSheet()

            ' Set Array to number of activities in selected set to hold
            ' information about current condition of milestones and schedule
            ' dates
110:        ReDim vMilestones(objProject.ActiveSelection.Tasks.Count, 2)

            ' Set the array index values to set dates into
            ' Each row is an activity. The columns are as follows
            ' Column 0: ID - this is the MS PRoject defined Activity value
            ' Column 1: Current constraint type on the activity
            ' Column 2: Current constraint date on the activity

120:        Dim ii As Integer
130:        Dim oTask As Object
140:        Dim sFinish As String
150:        ii = 1
160:        For Each oTask In objProject.ActiveSelection.Tasks
170:            sFinish = CStr(oTask.GetField(objProject.FieldNameToFieldConstant(sTargetField)))
180:            If IsDate(sFinish) Then
190:                vMilestones(ii, 0) = oTask.ID
200:                vMilestones(ii, 1) = oTask.ConstraintType
210:                vMilestones(ii, 2) = oTask.ConstraintDate
220:                oTask.ConstraintDate = sFinish
230:                oTask.ConstraintType = "Finish No Later Than"
240:
                Else
250:                ShowMessage("Need date is not given for activity ID " & oTask.ID)
260:                vMilestones(ii, 0) = ""
270:                vMilestones(ii, 1) = ""
280:                vMilestones(ii, 2) = ""
290:
                End If
300:            ii += 1
310:
            Next 'oTask

320:
        Else
330:        ShowMessage("No major milestones are defined in the " & sMSIDField & " field")
340:        Set_Milestones = False
350:        Exit Function
360:
        End If


370:    StatBar("Calculating")
380:    CopyFloat()

        'Turn Calculation On
390:    objProject.Calculation = True
400:    Set_Milestones = True

410:    On Error GoTo 0
420:    Exit Function

' Returns False. Constraints already changed stay changed, and their originals remain in
' vMilestones for Restore_Milestones.
ErrHandler:
430:    Call ShowError(CStr(Erl), CStr(Err.Number) + "-" + Err.Description, "Set_Milestones", "Main", "")
    End Function

    ''' <summary>
    ''' Puts Total Slack into the float field, converted to the project's default duration units.
    ''' String.Format writes that unit as its numeric enum value inside the formula text. Summary
    ''' rows use the same formula. CalculateAll runs because automatic calculation may be off when
    ''' this is called.
    ''' </summary>
    Public Function CopyFloat()
        objProject.CustomFieldSetFormula(iFloatFieldID, String.Format("ProjDurConv([Total Slack],{0})", objProject.ActiveProject.DefaultDurationUnits))
        objProject.CustomFieldPropertiesEx(iFloatFieldID, PjCustomFieldAttribute.pjFieldAttributeSummaryCalc, PjSummaryCalc.pjCalcFormula, False, , False)
        objProject.CalculateAll()
    End Function

    ''' <summary>
    ''' Moves to the first row before counting. Any error while reading the selection's task count
    ''' gives False.
    ''' </summary>
    Public Function AreThereRecords() As Boolean
        '******************************************************************
        'Purpose: Determines if there are any records in the project
        '         given the current filter defined in PADASH
        'Inputs:  none
        'Outputs: none
        'Calls:   none
        'Effects: none
        'Written: January 18, 1996
        'Updated: September 29, 2016 - Remove deprecated code & Check MSOProject deprecated code
        '******************************************************************
10:     On Error GoTo ErrHandler

20:     objProject.SelectBeginning()
30:     If IsNumeric(objProject.ActiveSelection.Tasks.Count) Then
40:         AreThereRecords = True
50:
        Else
60:         AreThereRecords = False
70:
        End If

80:     On Error GoTo 0
90:     Exit Function

' Returns False without ShowError, and the caller shows its own message.
ErrHandler:
100:    AreThereRecords = False
    End Function

    ''' <summary>
    ''' Returns True when no view in ViewList equals sView, meaning it needs creating. An empty list
    ''' also returns True.
    ''' </summary>
    Public Function CreateViewReq(ByVal sView) As Boolean
        '******************************************************************
        'Purpose: Checks for the existen of an application view defined in PADASH
        'Inputs:  sView - applciation view name
        'Outputs: none
        'Calls:   none
        'Effects: none
        'Written:
        'Updated: September 29, 2016 - Remove deprecated code & Check MSOProject deprecated code
        '******************************************************************
        Dim vViewName

        'Loop through all the views in the project file to
        'confirm that update view does not exist.
        For Each vViewName In objProject.ActiveProject.ViewList
            If vViewName = sView Then
                CreateViewReq = False
                Exit Function
            End If
        Next 'vViewName

        CreateViewReq = True
    End Function

    ''' <summary>
    ''' Every branch starts with a FilterEdit that creates or overwrites "TaskReviewFilter" and then
    ''' appends criteria. A True in the fifth argument opens a new parenthesised group, joined by
    ''' that row's "And" or "Or". Types 0 to 2 with a single IPT keep tasks past their baseline
    ''' start but not started, or past their baseline finish but not finished. Otherwise two more
    ''' groups add tasks starting or finishing between sStatusDate and sLADate. Type 3 keeps
    ''' unstarted starts or unfinished finishes up to sLADate. Type 6 keeps incomplete non-summary
    ''' tasks whose sEmptyNumberField is outside the sTARThresh band. Type 4 keeps completed tasks
    ''' with an actual finish on or after sLADate. Type 5 matches the hand-off lists written by
    ''' Interfaces. Any other report type adds no criteria and applies the filter as it already
    ''' stands. sTest is one of Project's test names, such as "equals" or "is greater than".
    ''' </summary>
    Public Function FilterFile(ByVal sIPT As String, ByVal sTest As String, ByVal bfilterforlist As Boolean) As Boolean
        '******************************************************************
        'Purpose: Assigns the appropriate filter criteria to the
        '         target file based on the following criteria:
        '         Filter to Use - Variable IPT - lists the IPT
        '                         All activities where lists the
        '                         completion dates that meet the
        '                         variable TEST.
        '         sTest - can have the following values:
        '                 "equals" - list tasks that are early
        '                 "is greater than" - list tasks that are late
        '         sIPT - The value can be a single IPT or a list
        '         bfilterforlist - determines if actual value or comma delimetered list should be used.
        'Outputs: none
        'Calls:   none
        'Effects: none
        'Written:
        'Updated: September 29, 2016 - Remove deprecated code & Check MSOProject deprecated code
        '******************************************************************
10:
20:
30:     On Error GoTo ErrHandler

40:     FilterFile = False

50:     If iOptRptType >= 0 And iOptRptType <= 2 Then
            'Filter Project for all tasks with a non null MSID value
            'and matching the current test criteria
60:         If iOptSA = 0 Then 'Single IPT is selected
70:             objProject.FilterEdit("TaskReviewFilter", True, True, True, , , sIPTField, , sTest, sIPT, , False, False)
80:             objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Baseline Start", "is less than or equal to", sStatusDate, "And", , False)
90:             objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Start", "equals", "NA", "And", , False)
100:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
110:            objProject.FilterEdit("TaskReviewFilter", True, , , True, , "", sIPTField, sTest, sIPT, "Or", , False)
120:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Baseline Finish", "is less than or equal to", sStatusDate, "And", , False)
130:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
140:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
150:
            Else
160:            objProject.FilterEdit("TaskReviewFilter", True, True, True, , , sIPTField, , sTest, sIPT, , False, False)
170:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Baseline Start", "is less than or equal to", sStatusDate, "And", , False)
180:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Start", "equals", "NA", "And", , False)
190:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
200:            objProject.FilterEdit("TaskReviewFilter", True, , , True, , "", sIPTField, sTest, sIPT, "Or", , False)
210:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Baseline Finish", "is less than or equal to", sStatusDate, "And", , False)
220:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
230:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
240:            objProject.FilterEdit("TaskReviewFilter", True, , , True, , "", sIPTField, sTest, sIPT, "Or", , False)
250:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Start", "is greater than or equal to", sStatusDate, "And", , False)
260:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Start", "is less than or equal to", sLADate, "And", , False)
270:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Start", "equals", "NA", "And", , False)
280:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
290:            objProject.FilterEdit("TaskReviewFilter", True, , , True, , "", sIPTField, sTest, sIPT, "Or", , False)
300:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Finish", "is greater than or equal to", sStatusDate, "And", , False)
310:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Finish", "is less than or equal to", sLADate, "And", , False)
320:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
330:            objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
340:
            End If

            'If report is 3, then get the IPT percent early milestones
350:
        ElseIf iOptRptType = 3 Then ' Percent early milestones by IPT

360:        objProject.FilterEdit("TaskReviewFilter", True, True, True, , , sIPTField, , sTest, sIPT, , False, False)
370:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Start", "is less than or equal to", sLADate, "And", , False)
380:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Start", "equals", "NA", "And", , False)
390:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
400:        objProject.FilterEdit("TaskReviewFilter", True, , , True, , "", sIPTField, sTest, sIPT, "Or", , False)
410:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Finish", "is less than or equal to", sLADate, "And", , False)
420:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
430:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)

            'If report is 6, then get the total activity by IPT
440:
        ElseIf iOptRptType = 6 Then 'Total count of activities by ipt.

450:        objProject.FilterEdit("TaskReviewFilter", True, True, True, , , sIPTField, , sTest, sIPT, , False, False)
460:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
470:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "% Complete", "does not equal", "100%", "And", , False)
480:        objProject.FilterEdit("TaskReviewFilter", True, , , True, , "", sEmptyNumberField, "is greater than", sTARThresh, "And", , False)
490:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", sEmptyNumberField, "is less than", "(" & sTARThresh & ")", "Or", , False)

            'If report is 5 then get the list of IPTs with activities in TAR to appear in LA/Overdue narratives
500:
        ElseIf iOptRptType = 5 Then

            ' lX becomes the position of the first matching entry in IPTArr. Wrapping it in commas
            ' means an IPT at position 3 gives ",3,", which matches ",1,3," but not ",13,".
            Dim lX As Long
            Dim sFilterList As String

510:        If bfilterforlist = False Then
520:            sFilterList = ""
530:            For lX = LBound(IPTArr) To UBound(IPTArr)
540:                If IPTArr(lX) = sIPT Then
550:                    sFilterList = "," & lX & ","
560:                    Exit For
570:
                    End If
580:
                Next
590:
            Else
600:            sFilterList = "~" & sIPT & "~"
610:
            End If

620:        objProject.FilterEdit("TaskReviewFilter", True, True, True, , , sIPTField, , sTest, sIPT, , False, False)
630:        If bfilterforlist = False Then objProject.FilterEdit("TaskReviewFilter", True, , , , , "", sEmptyTextField, "does not equal", "", "And", , False)
640:        If bfilterforlist = False Then objProject.FilterEdit("TaskReviewFilter", True, , , , , "", sEmptyTextField, "contains", sFilterList, "Or", , False)
650:        objProject.FilterEdit("TaskReviewFilter", True, , , True, , "", "Summary", "equals", "No", "And", , False)
660:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "% Complete", "does not equal", "100%", "And", , False)
670:        If bfilterforlist = False Then objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Finish", "is less than or equal to", sLADate, "And", , False)
680:
        ElseIf iOptRptType = 4 Then 'Percent early remaining by IPT

690:        objProject.FilterEdit("TaskReviewFilter", True, True, True, , , sIPTField, , sTest, sIPT, , False, False)
700:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Actual Finish", "is greater than or equal to", sLADate, "And", , False)
710:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "Summary", "equals", "No", "And", , False)
720:        objProject.FilterEdit("TaskReviewFilter", True, , , , , "", "% Complete", "equals", "100%", "And", , False)

730:
        End If

740:    objProject.FilterApply("TaskReviewFilter")
750:    FilterFile = True

760:    On Error GoTo 0
770:    Exit Function

' Returns False. The filter may be partly rewritten at this point.
ErrHandler:
780:    Call ShowError(CStr(Erl), CStr(Err.Number) + "-" + Err.Description, "FilterFile", "Main", "")
    End Function

    Public Function GetPeriodVarianceValue(ByVal lUID As Long, ByVal sVarianceType As String) As String
        '******************************************************************
        'Purpose: returns the value to place into either TRpercestrm or TRdateestrm
        'Inputs:  lUID - the unique id of the task in the current tar to be used to find comparing task in the tar being reviewed
        '         sVarianceType - determines which field is being find.  valid values =
        '         SRdateestrm, TRdateestrm, SRperiodvariance, TRpercestrm, TRperiodvariance
        'Outputs: the value to be placed into the appropriate variance field in the active project (current status month)
        'Calls:   None.
        'Effects: None.
        'Written: 2/29/2000
        'Updated: 3/22/2000
        'Updated: 6/28/2000
        '       Code was not checking to see if summaries were grabbing variances properly.  Code has been
        '       added to check for variance on summaries.
        'Updated: 6/27/2007
        '  ISSUE:  Project not responding to changes in underlying finshes in the schedule that
        '          were not representing the sum of the variance of the task's successor.  For instance
        '          if the net variance of a task like a manufacturer was plus 2 weeks, but because of different
        '          materials, the major fabricated item was minus 2 weeks, summary tasks in Project would/could
        '          only report 0 units of variance.  This meant that revision in behind or ahead would not be
        '          propagated through the tar the way federal earned value management systems are supposed to
        '          function.
        '  FIX:    Reset the behavior of variance to be what is expected given that Microsoft Project introduces
        '          TWO environments no considered by the original variance definition, namely, project summary
        '          task converted to subprojects and the ability to have values in summary tasks.  To force
        '          variance to be propigated it needs to be
        '           1) recorded only at the top most level
        '           2) and no summary tasks can have values in plan, start, actual start, finish or actual finish.
        '              This has to be prevented, by the TAR submission process, if you are going to keep variance
        '              working/represented at the top most summary. Alternatively, if you do not immediately prevent
        '              this behavior, you will have to modify all variance logic to check the entire tree for any value
        '              below the summary you are interested in recording at, which is a needless code exercise
        '******************************************************************
10:     On Error Resume Next
20:     Dim lPVIndex As Integer
30:     Dim bAllowVariance As Boolean
40:     Dim bCheckVariance As Boolean
50:     Dim dPVDate As Date
60:     Dim dTBdate As Date
70:     Dim dTAdate As Date
80:     Dim sSIPvariance As String
90:     Dim sFIPvariance As String
100:    Dim iSummaryVar As Integer
110:    Dim iSummaryPVS As Integer
120:    Dim sSummaryCode As String
130:    Dim dDateCurrent As Date
140:    Dim dBaseDate As Date
150:    Dim dFinishDate As Date
        Dim dAFinishDate As Date
        Dim sSummary As String

        'Initialize and set value to false(bAllFieldsNA)
        'used to caluculate value for field
160:    bAllowVariance = False
170:    bCheckVariance = False

        'Initialize the variable that will return to the calling proceedure
        GetPeriodVarianceValue = ""
180:    lPVIndex = -1

        'Get the ID of this task from the previous update
190:    lPVIndex = CInt(objProject.Projects.Item(sPeriodVarianceFile).Tasks.UniqueID(lUID).ID)

200:    If lPVIndex <> -1 Then
            'Determine if there is variance  to process.  only processing
            'in order to calculate period variance.
210:        If iOptRptType = 0 Then
220:            bCheckVariance = False
230:            With objProject.Projects.Item(sCurrentFile).Tasks.UniqueID(lUID)
240:                If Not IsDate(.ActualStart) And .BaselineStart <= objProject.Projects.Item(sCurrentFile).StatusDate And .Summary = "False" Then
250:                    bCheckVariance = True
260:
                    ElseIf Not IsDate(.ActualFinish) And .BaselineFinish <= objProject.Projects.Item(sCurrentFile).StatusDate And .Summary = "False" Then
270:                    bCheckVariance = True
280:
                    End If
290:
                End With

                'Go get the variance information needed to determine if the project summary milestones
                'from the previous period are correct
300:            If bCheckVariance Then
310:                dDateCurrent = objProject.Projects.Item(sPeriodVarianceFile).StatusDate
320:                With objProject.Projects.Item(sPeriodVarianceFile).Tasks.UniqueID(lUID)
330:                    dTBdate = .BaselineStart
340:                    dPVDate = .Start
350:                    dTAdate = .ActualStart
360:                    dBaseDate = .BaselineFinish
370:                    dFinishDate = .Finish
380:                    dAFinishDate = .ActualFinish
390:                    sSummary = .Summary
400:
                    End With
410:                bAllowVariance = True

                    'Do analysis to determine if the PVSs set during the last update was accurate,
                    'if yes, then DON'T DUPLICATE THE ANALYSIS LOGIC
420:                If Not IsDate(dTAdate) And dTBdate <= dDateCurrent And sSummary = "False" Then
430:                    bAllowVariance = False
440:
                    ElseIf Not IsDate(dAFinishDate) And dBaseDate <= dDateCurrent And sSummary = "False" Then
450:                    bAllowVariance = False
460:
                    End If
470:
                End If
480:
            End If
490:
        End If

        'Start calculating and setting the appropriate variance value
        'If the task does not exist in the current tar use the new act
        'header to designate a new activity, if the task does exist in the
        'current TAR then determine the variance
500:    If lPVIndex = -1 Then
510:        GetPeriodVarianceValue = "New Act"

            'Calculate the Slip Activity Code
520:
        ElseIf bAllowVariance Then ' Watch the slip act code the report; we must be sure it numerically  like the equivalent PVS value given to the actual (slipped)
            'task by the most recent DLA submittal.
530:        GetPeriodVarianceValue = "New Slip Act"

540:
        ElseIf Not IsDate(objProject.Projects.Item(sCurrentFile).Tasks.UniqueID(lUID).ActualStart) Then ' Calculate the start for this task
550:        dBaseDate = objProject.Projects.Item(sCurrentFile).Tasks.UniqueID(lUID).Start
560:        dPVDate = objProject.Projects.Item(sPeriodVarianceFile).Tasks.UniqueID(lUID).Start
570:        If dPVDate < dBaseDate Then
580:            sSIPvariance = objProject.DurationFormat(objProject.DateDifference(dPVDate, dBaseDate), objProject.ActiveProject.DefaultDurationUnits)
590:
            Else
600:            sSIPvariance = objProject.DurationFormat(objProject.DateDifference(dBaseDate, dPVDate), objProject.ActiveProject.DefaultDurationUnits)
610:
            End If
            'Validate that Diff has been returned
            'The following code is dependent on the local user properly defining the default date and duration
            'defined behavior in MS Windows.
620:        sSIPvariance = Left(sSIPvariance, InStr(sSIPvariance, " ") - 1)
630:        If dPVDate < dBaseDate Then
640:            sSIPvariance = "S:+" & sSIPvariance
650:
            ElseIf dPVDate = dBaseDate Or sSIPvariance = "0" Then
660:            sSIPvariance = "S:N/C"
670:
            Else
680:            sSIPvariance = "S:-" & sSIPvariance
690:
            End If

            ' Calculate the finish for this task
700:        dBaseDate = objProject.Projects.Item(sCurrentFile).Tasks.UniqueID(lUID).Finish
710:        dPVDate = objProject.Projects.Item(sPeriodVarianceFile).Tasks.UniqueID(lUID).Finish
720:        If dPVDate < dBaseDate Then
730:            sFIPvariance = objProject.DurationFormat(objProject.DateDifference(dPVDate, dBaseDate), objProject.ActiveProject.DefaultDurationUnits)
740:
            Else
750:            sFIPvariance = objProject.DurationFormat(objProject.DateDifference(dBaseDate, dPVDate), objProject.ActiveProject.DefaultDurationUnits)
760:
            End If

            ' Validate that Diff has been returned
            'The following code is dependent on the local user properly defining the default date and duration
            ' defined behavior in MS Windows.
770:        sFIPvariance = Left(sFIPvariance, InStr(sFIPvariance, " ") - 1)
780:        If dPVDate < dBaseDate Then
790:            sFIPvariance = "F:+" & sFIPvariance
800:
            ElseIf dPVDate = dBaseDate Or sFIPvariance = "0" Then
810:            sFIPvariance = "F:N/C"
820:
            Else
830:            sFIPvariance = "F:-" & sFIPvariance
840:
            End If

850:        GetPeriodVarianceValue = sSIPvariance & " " & sFIPvariance
860:
        Else
            ' Calculate the finish for this task since it started in the last
            ' update.
870:        dBaseDate = objProject.Projects.Item(sCurrentFile).Tasks.UniqueID(lUID).Finish
880:        dPVDate = objProject.Projects.Item(sPeriodVarianceFile).Tasks.UniqueID(lUID).Finish
890:        If dPVDate < dBaseDate Then
900:            sFIPvariance = objProject.DurationFormat(objProject.DateDifference(dPVDate, dBaseDate), objProject.ActiveProject.DefaultDurationUnits)
910:
            Else
920:            sFIPvariance = objProject.DurationFormat(objProject.DateDifference(dBaseDate, dPVDate), objProject.ActiveProject.DefaultDurationUnits)
930:
            End If


            ' Validate that Diff has been returned
            'The following code is dependent on the local user properly defining the default date and duration
            ' defined behavior in MS Windows.
940:        sFIPvariance = Left(sFIPvariance, InStr(sFIPvariance, " ") - 1)
950:        If dPVDate < dBaseDate Then
960:            sFIPvariance = "F:+" & sFIPvariance
970:
            ElseIf dPVDate = dBaseDate Or sFIPvariance = "0" Then
980:            sFIPvariance = "F:N/C"
990:
            Else
1000:           sFIPvariance = "F:-" & sFIPvariance
1010:
            End If

            'Now determine if we are setting a percent variance
1020:       If sVarianceType = "TRperiodvarianceCamPC" Then

                'Value is in a variance calendar percent complete field.
1030:           iSummaryVar = CInt(Replace(objProject.Projects.Item(sCurrentFile).Tasks.UniqueID(lUID).GetField(iCAMPercFieldID), "%", ""))
1040:           iSummaryPVS = CInt(Replace(objProject.Projects.Item(sPeriodVarianceFile).Tasks.UniqueID(lUID).GetField(iCAMPercFieldID), "%", ""))
1050:           sSummaryCode = "C%:"
1060:
            Else
                'Value is in a percent complete field
1070:           iSummaryVar = CInt(objProject.Projects.Item(sCurrentFile).Tasks.UniqueID(lUID).PercentComplete)
1080:           iSummaryPVS = CInt(objProject.Projects.Item(sPeriodVarianceFile).Tasks.UniqueID(lUID).PercentComplete)
1090:           sSummaryCode = "%C:"
1100:
            End If

            ' Determine if the PVS equals the variance and
            ' set the PVS and variance for the task variance information
1110:       If iSummaryVar < iSummaryPVS Then
1120:           sSIPvariance = sSummaryCode & (iSummaryVar - iSummaryPVS)
1130:
            ElseIf iSummaryPVS = iSummaryVar Then
1140:           sSIPvariance = sSummaryCode & "N/C"
1150:
            Else
1160:           sSIPvariance = sSummaryCode & "+" & (iSummaryVar - iSummaryPVS)
1170:
            End If

1180:       GetPeriodVarianceValue = sFIPvariance & " " & sSIPvariance
1190:
        End If

    End Function


    ''' <summary>
    ''' Puts back the constraint type and date saved by Set_Milestones. Rows are addressed by task
    ''' ID, so inserting or deleting tasks in between would point the saved values at other tasks.
    ''' Rows whose first column is not numeric are skipped, such as tasks that had no need date. If
    ''' vMilestones was never filled, UBound raises and the error handler runs.
    ''' </summary>
    Public Function Restore_Milestones() As Boolean
        '******************************************************************
        'Purpose: Restores the milestones to their original
        '         constraint type and date
        'Inputs:  none
        'Outputs: none
        'Calls:   ShowMessage, StatBar
        'Effects: Milestones are unconstrained.
        'Written: January 18, 1996
        'Updated: September 29, 2016 - Remove deprecated code & Check MSOProject deprecated code
        '******************************************************************
10:
20:     On Error GoTo ErrHandler

        ' As an Integer, the index is capped at 32,767 rows, the same cap as ii in Set_Milestones.
        Dim i As Integer

30:     Restore_Milestones = False

        'Turn off Calculation
40:     objProject.Calculation = False

        'First show all tasks to ensure that the information that can
        'be changed is changed. The rebaseline all affects all TAR tasks
50:     objProject.FilterApply("ALL TASKS")

        'Set constraint type back to that found previously if activity
        'is a major milestone within the major IPT
60:     For i = 1 To UBound(vMilestones, 1)
70:         If IsNumeric(vMilestones(i, 0)) Then
80:             objProject.ActiveProject.Tasks.Item(vMilestones(i, 0)).ConstraintType = vMilestones(i, 1)
90:             objProject.ActiveProject.Tasks.Item(vMilestones(i, 0)).ConstraintDate = vMilestones(i, 2)
100:
            End If
110:
        Next

        'Turn  Calculation back on
120:    objProject.Calculation = True

130:    StatBar("Calculating")
140:    objProject.CalculateAll()

150:    Restore_Milestones = True
160:    On Error GoTo 0
170:    Exit Function

' Returns False. Rows processed before the error are restored, and later rows keep the Finish No
' Later Than constraint.
ErrHandler:
180:    Call ShowError(CStr(Erl), CStr(Err.Number) + "-" + Err.Description, "Restore_Milestones", "Main", "")
    End Function

    ''' <summary>
    ''' Records hand-offs, meaning predecessors whose iIPTFieldID value differs from their
    ''' successor's. HandoffArr gets one entry per predecessor ID, found by a linear search.
    ''' ParseVal adds "~IPT~|successorID^" once per successor IPT. For example, predecessor 12 with
    ''' successors 15 (IPT B), 20 (IPT B) and 22 (IPT C) ends as "~B~|15^~C~|22^", because the
    ''' second B is skipped. The predecessor's iEmptyTextField starts as "," and has "n," appended,
    ''' giving the comma-wrapped list that FilterFile report 5 searches. Blank task rows come back
    ''' as Nothing and are skipped, but they still advance iCount for the status bar. Returns False
    ''' when no hand-off was found.
    ''' </summary>
    Public Function Interfaces() As Boolean
        '******************************************************************
        'Purpose: Identifies the activity successors with predecessors
        '         across IPTs
        'Inputs:  none
        'Outputs: HandoffArr
        'Calls:   StatBar, ShowMessage
        'Effects: A note is written in the empty text field of the predecessor
        '         indicating the IPTs it hands off to.
        'Written: January 18, 1996
        'Updated: September 29, 2016 - Remove deprecated code & Check MSOProject deprecated code
        '******************************************************************

10:     Dim oTask2 As Object
20:     Dim oTask As Object
30:     Dim sPredIPT As String
40:     Dim iTasks As Integer
50:     Dim iCount As Integer
60:     Dim sVal As String
70:     Dim strHandoffs As String
80:     Dim iPredIndex As Long
90:     Dim lIndex As Long
100:    Dim lULoop As Long
110:


120:    On Error GoTo error_handler
130:    Interfaces = False

140:    objProject.SelectSheet()

        'get count of tasks for progress bar
150:    iTasks = objProject.ActiveProject.NumberOfTasks
160:    objProject.CustomFieldProperties(iEmptyTextFieldID, PjCustomFieldAttribute.pjFieldAttributeValueList, PjSummaryCalc.pjCalcNone, False)
170:    objProject.CustomFieldValueList(iEmptyTextFieldID, False, , True, , , PjListOrder.pjListOrderDefault)
180:    objProject.CustomFieldProperties(iEmptyTextFieldID, PjCustomFieldAttribute.pjFieldAttributeFormula, PjSummaryCalc.pjCalcNone, False, False)
190:    objProject.CustomFieldProperties(iEmptyTextFieldID, PjCustomFieldAttribute.pjFieldAttributeValueList, PjSummaryCalc.pjCalcNone, False)

        ' constant string used for error reporting
200:    strHandoffs = ","
210:    iCount = 1
220:    lIndex = -1
230:    For Each oTask In objProject.ActiveProject.Tasks
240:        If Not oTask Is Nothing Then
250:            StatBar("Identifying Interfaces " & iCount & " of " & iTasks)
260:            sVal = oTask.GetField(iIPTFieldID)
270:            For Each oTask2 In oTask.PredecessorTasks
280:                If Not IsDate(oTask2.ActualFinish) Or Not oTask2.Summary Then
290:                    sPredIPT = oTask2.GetField(iIPTFieldID)


300:                    If sVal <> sPredIPT Then
310:                        iPredIndex = -1
320:                        If lIndex > -1 Then
                                'Do lookup of the predecessor and find its handoff entry
330:                            For lULoop = LBound(HandoffArr) To UBound(HandoffArr)
340:                                If HandoffArr(lULoop).ID = oTask2.ID Then
350:                                    iPredIndex = lULoop
360:                                    Exit For
370:
                                    End If
380:
                                Next
390:
                            End If
                            'the predecessor has not handed off to anyone yet
400:                        If iPredIndex = -1 Then
410:                            lIndex = lIndex + 1
                                'report may actually fail due to numbers of handoffs, this should resolve bug - protect the objProject
420:                            ReDim Preserve HandoffArr(lIndex)
430:                            iPredIndex = lIndex
440:
                            End If

                            'Add the handin field
450:                        If InStr(HandoffArr(iPredIndex).ParseVal, "~" & sVal & "~") = 0 Then
460:                            HandoffArr(iPredIndex).ID = oTask2.ID
470:                            HandoffArr(iPredIndex).ParseVal = HandoffArr(iPredIndex).ParseVal & "~" & sVal & "~|" & oTask.ID & "^"

                                ' confirm that sVal is in IPT array
480:                            For lULoop = LBound(IPTArr) To UBound(IPTArr)
490:                                If IPTArr(lULoop) = sVal Then
500:                                    Exit For
510:
                                    End If
520:
                                Next

                                'will use handoff field to hold handin notes to the assigned unique id.

530:                            If oTask2.GetField(iEmptyTextFieldID) = "" Then oTask2.SetField(iEmptyTextFieldID, ",")
540:                            If Len(oTask2.GetField(iEmptyTextFieldID) & lIndex & ",") < 255 Then
550:                                oTask2.SetField(iEmptyTextFieldID, oTask2.GetField(iEmptyTextFieldID) & lULoop & ",")
560:
                                Else
570:                                If InStr(strHandoffs, "," & oTask2.UniqueID & ",") = 0 Then
580:                                    strHandoffs = strHandoffs & oTask2.UniqueID & ","
590:                                    ShowMessage("Unable to process all handoffs from Unique ID " & oTask2.UniqueID & " due to the sheer number assigned.")
600:
                                    End If
610:
                                End If
620:
                            End If
630:
                        End If
640:
                    End If
650:
                Next
660:
            End If

670:
680:        sVal = ""
690:        sPredIPT = ""
700:        iCount = iCount + 1
710:
        Next

        'If there are no handoffs then return to the calling proceedure
720:    If lIndex = -1 Then
730:        Interfaces = False
740:        Exit Function
750:
        End If

760:    objProject.SelectBeginning()
770:    Interfaces = True

780:    On Error GoTo 0
790:    Exit Function

' Returns False. Field text already written to predecessors stays written.
error_handler:
800:    Call ShowError(CStr(Erl), CStr(Err.Number) + "-" + Err.Description, "Interfaces", "Main", "")
810:    Interfaces = False

    End Function

    ''' <summary>
    ''' Any error from SelectRow(0) is taken to mean a cell is being edited, so every error returns
    ''' True.
    ''' </summary>
    Public Function InEditMode() As Boolean

10:     On Error GoTo Error_In_EditMode

        'Cell edit mode test
20:     objProject.SelectRow(0)
30:     InEditMode = False
40:     On Error GoTo 0
50:     Exit Function

Error_In_EditMode:
60:     InEditMode = True
    End Function

    ''' <summary>
    ''' Removes the characters Windows forbids in file names. For example, "Q1/Q2: Plan?" becomes
    ''' "Q1Q2 Plan", and empty input returns empty.
    ''' </summary>
    Private Function ValidateString(ByVal strInput As String) As String

        Dim lLoop As Long
        Dim strBogus As String

        ' The doubled quote is one " character, so nine characters are removed.
        strBogus = "\/:*?""<>|"
        For lLoop = 1 To Len(strBogus)
            strInput = Replace(strInput, Mid$(strBogus, lLoop, 1), "")
        Next lLoop

        ValidateString = strInput
    End Function

End Module
