<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportPanel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents lblNewQueryName As System.Windows.Forms.Label
    Friend WithEvents txtNewQueryName As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNewQueryName = New System.Windows.Forms.Label()
        Me.txtNewQueryName = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblNewQueryName
        '
        Me.lblNewQueryName.AutoSize = True
        Me.lblNewQueryName.Location = New System.Drawing.Point(12, 15)
        Me.lblNewQueryName.Name = "lblNewQueryName"
        Me.lblNewQueryName.Size = New System.Drawing.Size(110, 13)
        Me.lblNewQueryName.TabIndex = 0
        Me.lblNewQueryName.Text = "Report group name :"
        '
        'txtNewQueryName
        '
        Me.txtNewQueryName.Location = New System.Drawing.Point(128, 12)
        Me.txtNewQueryName.MaxLength = 50
        Me.txtNewQueryName.Name = "txtNewQueryName"
        Me.txtNewQueryName.Size = New System.Drawing.Size(220, 20)
        Me.txtNewQueryName.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(192, 44)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(273, 44)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'frmReportPanel
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(360, 78)
        Me.Controls.Add(Me.lblNewQueryName)
        Me.Controls.Add(Me.txtNewQueryName)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportPanel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Report Group"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
