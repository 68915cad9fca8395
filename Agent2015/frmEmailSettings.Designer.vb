<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailSettings
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblEmailFrom = New System.Windows.Forms.Label
        Me.txtEmailFrom = New System.Windows.Forms.TextBox
        Me.lblSMTPServer = New System.Windows.Forms.Label
        Me.txtSMTPServer = New System.Windows.Forms.TextBox
        Me.lblSMTPPort = New System.Windows.Forms.Label
        Me.txtSMTPPort = New System.Windows.Forms.TextBox
        Me.chkUseSSL = New System.Windows.Forms.CheckBox
        Me.chkAuthenticate = New System.Windows.Forms.CheckBox
        Me.lblDeliveryMethod = New System.Windows.Forms.Label
        Me.cmbDeliveryMethod = New System.Windows.Forms.ComboBox
        Me.lblPickupDirectory = New System.Windows.Forms.Label
        Me.txtPickupDirectory = New System.Windows.Forms.TextBox
        Me.lblAuthentication = New System.Windows.Forms.Label
        Me.cmbAuthentication = New System.Windows.Forms.ComboBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblEmailFrom
        '
        Me.lblEmailFrom.Location = New System.Drawing.Point(12, 15)
        Me.lblEmailFrom.Name = "lblEmailFrom"
        Me.lblEmailFrom.Size = New System.Drawing.Size(140, 20)
        Me.lblEmailFrom.Text = "Outgoing Email Address:"
        '
        'txtEmailFrom
        '
        Me.txtEmailFrom.Location = New System.Drawing.Point(160, 12)
        Me.txtEmailFrom.Name = "txtEmailFrom"
        Me.txtEmailFrom.Size = New System.Drawing.Size(220, 20)
        Me.txtEmailFrom.TabIndex = 0
        '
        'lblSMTPServer
        '
        Me.lblSMTPServer.Location = New System.Drawing.Point(12, 41)
        Me.lblSMTPServer.Name = "lblSMTPServer"
        Me.lblSMTPServer.Size = New System.Drawing.Size(140, 20)
        Me.lblSMTPServer.Text = "SMTP Server:"
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.Location = New System.Drawing.Point(160, 38)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.Size = New System.Drawing.Size(220, 20)
        Me.txtSMTPServer.TabIndex = 1
        '
        'lblSMTPPort
        '
        Me.lblSMTPPort.Location = New System.Drawing.Point(12, 67)
        Me.lblSMTPPort.Name = "lblSMTPPort"
        Me.lblSMTPPort.Size = New System.Drawing.Size(140, 20)
        Me.lblSMTPPort.Text = "SMTP Port:"
        '
        'txtSMTPPort
        '
        Me.txtSMTPPort.Location = New System.Drawing.Point(160, 64)
        Me.txtSMTPPort.Name = "txtSMTPPort"
        Me.txtSMTPPort.Size = New System.Drawing.Size(60, 20)
        Me.txtSMTPPort.TabIndex = 2
        '
        'chkUseSSL
        '
        Me.chkUseSSL.Location = New System.Drawing.Point(240, 64)
        Me.chkUseSSL.Name = "chkUseSSL"
        Me.chkUseSSL.Size = New System.Drawing.Size(140, 20)
        Me.chkUseSSL.TabIndex = 3
        Me.chkUseSSL.Text = "Use SSL"
        '
        'chkAuthenticate
        '
        Me.chkAuthenticate.Location = New System.Drawing.Point(12, 93)
        Me.chkAuthenticate.Name = "chkAuthenticate"
        Me.chkAuthenticate.Size = New System.Drawing.Size(368, 20)
        Me.chkAuthenticate.TabIndex = 4
        Me.chkAuthenticate.Text = "Use the delivery and authentication settings below"
        '
        'lblDeliveryMethod
        '
        Me.lblDeliveryMethod.Location = New System.Drawing.Point(12, 122)
        Me.lblDeliveryMethod.Name = "lblDeliveryMethod"
        Me.lblDeliveryMethod.Size = New System.Drawing.Size(140, 20)
        Me.lblDeliveryMethod.Text = "Delivery Method:"
        '
        'cmbDeliveryMethod
        '
        Me.cmbDeliveryMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDeliveryMethod.Items.AddRange(New Object() {"Network", "Specified Pickup Directory", "Pick from IIS"})
        Me.cmbDeliveryMethod.Location = New System.Drawing.Point(160, 119)
        Me.cmbDeliveryMethod.Name = "cmbDeliveryMethod"
        Me.cmbDeliveryMethod.Size = New System.Drawing.Size(220, 21)
        Me.cmbDeliveryMethod.TabIndex = 5
        '
        'lblPickupDirectory
        '
        Me.lblPickupDirectory.Location = New System.Drawing.Point(12, 149)
        Me.lblPickupDirectory.Name = "lblPickupDirectory"
        Me.lblPickupDirectory.Size = New System.Drawing.Size(140, 20)
        Me.lblPickupDirectory.Text = "Pickup Directory:"
        '
        'txtPickupDirectory
        '
        Me.txtPickupDirectory.Location = New System.Drawing.Point(160, 146)
        Me.txtPickupDirectory.Name = "txtPickupDirectory"
        Me.txtPickupDirectory.Size = New System.Drawing.Size(220, 20)
        Me.txtPickupDirectory.TabIndex = 6
        '
        'lblAuthentication
        '
        Me.lblAuthentication.Location = New System.Drawing.Point(12, 175)
        Me.lblAuthentication.Name = "lblAuthentication"
        Me.lblAuthentication.Size = New System.Drawing.Size(140, 20)
        Me.lblAuthentication.Text = "Authentication:"
        '
        'cmbAuthentication
        '
        Me.cmbAuthentication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAuthentication.Items.AddRange(New Object() {"Anonymous", "Basic", "NTLM"})
        Me.cmbAuthentication.Location = New System.Drawing.Point(160, 172)
        Me.cmbAuthentication.Name = "cmbAuthentication"
        Me.cmbAuthentication.Size = New System.Drawing.Size(220, 21)
        Me.cmbAuthentication.TabIndex = 7
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(12, 202)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(140, 20)
        Me.lblUserName.Text = "User Name:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(160, 199)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(220, 20)
        Me.txtUserName.TabIndex = 8
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(12, 228)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(140, 20)
        Me.lblPassword.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(160, 225)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(220, 20)
        Me.txtPassword.TabIndex = 9
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(224, 260)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(305, 260)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmEmailSettings
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(394, 297)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblEmailFrom, Me.txtEmailFrom, Me.lblSMTPServer, Me.txtSMTPServer, Me.lblSMTPPort, Me.txtSMTPPort, Me.chkUseSSL, Me.chkAuthenticate, Me.lblDeliveryMethod, Me.cmbDeliveryMethod, Me.lblPickupDirectory, Me.txtPickupDirectory, Me.lblAuthentication, Me.cmbAuthentication, Me.lblUserName, Me.txtUserName, Me.lblPassword, Me.txtPassword, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmailSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SMTP Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEmailFrom As System.Windows.Forms.Label
    Friend WithEvents txtEmailFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblSMTPServer As System.Windows.Forms.Label
    Friend WithEvents txtSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents lblSMTPPort As System.Windows.Forms.Label
    Friend WithEvents txtSMTPPort As System.Windows.Forms.TextBox
    Friend WithEvents chkUseSSL As System.Windows.Forms.CheckBox
    Friend WithEvents chkAuthenticate As System.Windows.Forms.CheckBox
    Friend WithEvents lblDeliveryMethod As System.Windows.Forms.Label
    Friend WithEvents cmbDeliveryMethod As System.Windows.Forms.ComboBox
    Friend WithEvents lblPickupDirectory As System.Windows.Forms.Label
    Friend WithEvents txtPickupDirectory As System.Windows.Forms.TextBox
    Friend WithEvents lblAuthentication As System.Windows.Forms.Label
    Friend WithEvents cmbAuthentication As System.Windows.Forms.ComboBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
