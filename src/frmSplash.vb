' Splash form that fills in its labels on load, then decides on the first timer tick whether the
' main form should follow. Every branch of the tick closes the form. The FormClosed handler opens
' the main form only when the tick set bShowMain, which needs at least one project in objProject
' and a True result from checkActivation.
Imports Microsoft.Office.Interop

Partial Public Class frmSplash

    Public AppInstance As Object   ' Application instance

    Private bSplashLoaded As Boolean
    Private bShowMain As Boolean

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        sAppEXEName = My.Application.Info.AssemblyName.ToLower

        lblVersion.Text = "Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

        lblCopyright.Text = "© " & Year(Now) & " OBTEREL - All Rights Reserved."

        bSplashLoaded = False
    End Sub

    Private Sub SplashTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplashTimer.Tick

        ' Stopping the timer here makes the check run once; bSplashLoaded also blocks any later
        ' tick.
        SplashTimer.Stop()
        SplashTimer.Enabled = False

        If bSplashLoaded Then

        Else

            'Check whether a file is open
            If objProject.Projects.Count > 0 Then
                'Perform activation /licence check
                If checkActivation() Then
                    bShowMain = True
                    Me.Close()
                Else
                    bShowMain = False
                    Me.Close()
                End If
            Else
                ShowMessage("No Microsoft Project File Loaded. Closing Application")
                Me.Close()
            End If
        End If
        bSplashLoaded = True

    End Sub

    Private Sub frmSplash_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If bShowMain Then
            oMainForm = New frmMain
            ' ShowDialog is modal, so the splash's FormClosed handler does not return until the
            ' main form closes.
            oMainForm.ShowDialog()
        End If

    End Sub

End Class
