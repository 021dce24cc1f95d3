' Error dialog whose Send button joins the shown line, error, procedure, module and status into
' one caret-separated string, passes it to Common.SendError, then closes.
Partial Public Class frmError

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A failure while building or sending jumps to frmErrorErr, skipping Me.Close, so the form
    ''' stays open.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
10:      Dim sErrorText As String
20:      On Error GoTo frmErrorErr

30:      sErrorText = "Line: " & lblLineNumber.Text & "^"
40:      sErrorText = sErrorText & "Error: " & lblDescription.Text & "^"
50:      sErrorText = sErrorText & "Procedure: " & lblProcedure.Text & "^"
60:      sErrorText = sErrorText & "Module/Form: " & lblModule.Text & "^"
70:      sErrorText = sErrorText & "Status: " & lblStatus.Text & "^"

80:      Common.SendError(sErrorText)
90:      Me.Close()

100:     On Error GoTo 0

110:     Exit Sub
' Reached only through On Error; it does nothing, so the error is discarded.
frmErrorErr:
    End Sub
End Class
