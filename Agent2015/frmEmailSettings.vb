Option Strict Off
Option Explicit On

''' <summary>
''' The SMTP settings that the reminder, report and alert e-mails are sent with. Each value is kept
''' in the registry under the name its readers use (EmailFrom, SMTPServer, SMTPPort, UseSSL,
''' Authenticate, DeliveryMethod, PickupDirectory, Authentication, UserName, UserPassword); the
''' password is stored through DoEncrypt.
''' </summary>
Public Class frmEmailSettings

    Private Sub frmEmailSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtEmailFrom.Text = gf_GetRegSetting("EmailFrom", "")
        txtSMTPServer.Text = gf_GetRegSetting("SMTPServer", "")
        txtSMTPPort.Text = gf_GetRegSetting("SMTPPort", "25")
        chkUseSSL.Checked = (gf_GetRegSetting("UseSSL", "False") = "True")
        chkAuthenticate.Checked = (gf_GetRegSetting("Authenticate", "False") <> "False")
        cmbDeliveryMethod.SelectedIndex = Math.Max(0, cmbDeliveryMethod.FindStringExact(gf_GetRegSetting("DeliveryMethod", "Network")))
        txtPickupDirectory.Text = gf_GetRegSetting("PickupDirectory", "")
        cmbAuthentication.SelectedIndex = Math.Max(0, cmbAuthentication.FindStringExact(gf_GetRegSetting("Authentication", "Anonymous")))
        txtUserName.Text = gf_GetRegSetting("UserName", "")
        Dim ls_Pwd As String = gf_GetRegSetting("UserPassword", "")
        If ls_Pwd <> "" Then txtPassword.Text = DoDecrypt(ls_Pwd)
        fp_EnableControls()
    End Sub

    ''' <summary>
    ''' The delivery and log-in boxes count only when chkAuthenticate is checked, the pickup folder
    ''' only for the pickup-directory delivery, the user name and password only for Basic or NTLM.
    ''' </summary>
    Private Sub fp_EnableControls()
        cmbDeliveryMethod.Enabled = chkAuthenticate.Checked
        cmbAuthentication.Enabled = chkAuthenticate.Checked
        txtPickupDirectory.Enabled = chkAuthenticate.Checked And cmbDeliveryMethod.Text = "Specified Pickup Directory"
        txtUserName.Enabled = chkAuthenticate.Checked And cmbAuthentication.Text <> "Anonymous"
        txtPassword.Enabled = txtUserName.Enabled
    End Sub

    Private Sub fp_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAuthenticate.CheckedChanged, cmbDeliveryMethod.SelectedIndexChanged, cmbAuthentication.SelectedIndexChanged
        fp_EnableControls()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtSMTPPort.Text.Trim <> "" And Not IsNumeric(txtSMTPPort.Text) Then
            MessageBox.Show("Please enter a valid SMTP port number.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtSMTPPort.Focus()
            Exit Sub
        End If
        gp_WritetoReg("EmailFrom", txtEmailFrom.Text.Trim)
        ' The alert set-up reads the sender address from this form's own section.
        gf_SaveRegSetting("AG2015", Me.Name, "EmailFrom", txtEmailFrom.Text.Trim)
        gp_WritetoReg("SMTPServer", txtSMTPServer.Text.Trim)
        gp_WritetoReg("SMTPPort", txtSMTPPort.Text.Trim)
        gp_WritetoReg("UseSSL", CStr(chkUseSSL.Checked))
        gp_WritetoReg("Authenticate", CStr(chkAuthenticate.Checked))
        gp_WritetoReg("DeliveryMethod", cmbDeliveryMethod.Text)
        gp_WritetoReg("PickupDirectory", txtPickupDirectory.Text.Trim)
        gp_WritetoReg("Authentication", cmbAuthentication.Text)
        gp_WritetoReg("UserName", txtUserName.Text.Trim)
        gp_WritetoReg("UserPassword", If(txtPassword.Text = "", "", DoEncrypt(txtPassword.Text)))
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
