''' <summary>
''' A ComboBox that draws a one-pixel border over its edge once it has painted.
''' </summary>
Public Class BorderedComboBox
    Inherits ComboBox

    Private Const WM_PAINT As Integer = &HF

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        If m.Msg = WM_PAINT Then
            Using g As Graphics = CreateGraphics()
                ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End Using
        End If
    End Sub
End Class

''' <summary>
''' A GroupBox that draws a one-pixel border round its whole area.
''' </summary>
Public Class BorderedGroupBox
    Inherits GroupBox

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
    End Sub
End Class
