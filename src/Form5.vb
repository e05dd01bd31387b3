''' <summary>
''' Collects an email and password, checks that both are filled in, and saves them to application
''' settings with the password encrypted for the current Windows user. It then sends the credentials
''' and four platform values to the build server on a background worker. The click handler disables
''' the inputs and shows PictureBox2 before starting the worker, and the completed handler
''' re-enables them and shows the returned text. On load, the saved email and the decrypted password
''' refill the fields.
''' </summary>
Public Class Form5
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        ' The both-empty case is checked first so the user gets one combined message rather than
        ' only the email one.
        If txtEmail.Text = "" And txtPassword.Text = "" Then
            MsgBox("Please enter email and password", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If txtEmail.Text = "" Then
            MsgBox("Please enter email", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If txtPassword.Text = "" Then
            MsgBox("Please enter password", MsgBoxStyle.Critical)
            Exit Sub
        End If
        My.Settings.LognEmail = txtEmail.Text
        ' Only the DPAPI-protected Base64 form is stored, and it can be decrypted only under the
        ' same Windows user account.
        My.Settings.LoginPass = ProtectPassword(txtPassword.Text)
        My.Settings.Save()
        PictureBox2.Visible = True
        txtEmail.Enabled = False
        txtPassword.Enabled = False
        Button1.Enabled = False
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            Dim reqparm As New Specialized.NameValueCollection
            reqparm.Add("login", txtEmail.Text)
            reqparm.Add("pass", txtPassword.Text)
            reqparm.Add("ios", iOS)
            reqparm.Add("android", Android)
            reqparm.Add("blackberry", BlackBerry)
            reqparm.Add("windows", WindowsPhone)
            ' The string returned by HttpUploadFile becomes e.Result, which RunWorkerCompleted
            ' reads.
            e.Result = HttpUploadFile(My.Settings.BuildServerUrl, projectUrl, "file", "application/appy", reqparm)
        Catch ex As Exception
            MsgBox("Error: " + ex.Message)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        On Error Resume Next
        PictureBox2.Visible = False
        txtEmail.Enabled = True
        txtPassword.Enabled = True
        Button1.Enabled = True
        ' When DoWork catches an exception, Result stays Nothing, and VB string comparison treats
        ' Nothing as equal to "", so this branch handles that case.
        If e.Result = "" Then
            MsgBox("An unknown error occurred.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        MsgBox(e.Result)
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        txtEmail.Text = My.Settings.LognEmail
        txtPassword.Text = UnprotectPassword(My.Settings.LoginPass)
    End Sub

    Private Shared Function ProtectPassword(ByVal value As String) As String
        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(value)
        Dim protectedBytes As Byte() = System.Security.Cryptography.ProtectedData.Protect(data, Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
        Return Convert.ToBase64String(protectedBytes)
    End Function

    Private Shared Function UnprotectPassword(ByVal value As String) As String
        ' A missing setting, such as on first run, leaves the password field empty.
        If String.IsNullOrEmpty(value) Then Return ""
        Try
            Dim data As Byte() = System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(value), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
            Return System.Text.Encoding.UTF8.GetString(data)
        Catch ex As Exception
            ' Text that is not valid Base64 or cannot be decrypted for this user is returned
            ' unchanged, so an older plain-text value still loads.
            Return value
        End Try
    End Function
End Class
