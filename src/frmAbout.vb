Imports System.IO
Imports System.IO.File

Partial Public Class frmAbout

    ''' <summary>
    ''' Fills the serial label from the first two lines of a license file in the common documents
    ''' folder. A missing file, or an Active value of 0, shows "Free Trial".
    ''' </summary>
    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strPath As String = GetCommonDocuments() & "\OBTEREL Tools\TaskReview2024.OAK"
        Dim strOak As String
        Dim strLine1 As String
        Dim strLine2 As String
        Dim mFields As String
        Dim iActive As Integer

        If File.Exists(strPath) Then
            Dim sr As StreamReader = New StreamReader(strPath)
            strOak = sr.ReadToEnd
            strLine1 = Split(strOak, vbNewLine)(0)
            ' Each line is hex text that is converted to characters and passed through EnDeCrypt
            ' before its "Field|value" form is checked.
            strLine1 = EnDeCrypt(hex2ascii(strLine1), "TaskReview2024", 0)
            If InStr(strLine1, "Active|") Then
                ' If line one lacks "Active|" or its value is not numeric, iActive stays at its
                ' default of 0, so the trial text is shown; "Active|1" gives 1.
                mFields = Split(strLine1, "|")(1)
                If IsNumeric(mFields) Then
                    iActive = CInt(mFields)
                End If
            End If
            If iActive = 0 Then
                lblSerial.Text = "Free Trial"
            Else
                ' The second line is read only when line one gave a non-zero Active value.
                strLine2 = Split(strOak, vbNewLine)(1)
                strLine2 = EnDeCrypt(hex2ascii(strLine2), "TaskReview2024", 0)
                If InStr(strLine2, "License|") Then
                    ' Removing the prefix leaves only the value, so "License|abcd-1234" shows
                    ' "abcd-1234".
                    lblSerial.Text = strLine2.Replace("License|", "")
                    ' Only a 9-character text with a hyphen, e.g. "abcd-1234", counts as a serial;
                    ' anything else is shown as a unique ID, and the form and label grow to fit
                    ' it.
                    If Not (lblSerial.Text.IndexOf("-") > -1 And lblSerial.Text.Length = 9) Then
                        lblSerialLabel.Text = "Unique ID:"
                        Me.Height = 340
                        lblSerial.Height = 70
                    End If
                End If
            End If
            sr.Close()
        Else
            lblSerial.Text = "Free Trial"
        End If

        lblVersion.Text = (My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision)
        lnklblEmail.Text = "support@vendor.example"
        lnklblWeb.Text = "www.vendor.example"
        ' The link data is what Process.Start opens when the link is clicked.
        lnklblEmail.Links.Add(0, Len(lnklblEmail.Text), "mailto:support@vendor.example")
        ' Each link covers the whole label text, so a click anywhere on it raises LinkClicked.
        lnklblWeb.Links.Add(0, Len(lnklblWeb.Text), "www.vendor.example")

    End Sub

    Private Sub lnklblEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnklblEmail.LinkClicked
        ' Passes the link data to Process.Start.
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub

    Private Sub lnklblWeb_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnklblWeb.LinkClicked
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub
End Class
