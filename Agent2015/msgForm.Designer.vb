<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class msgForm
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
        Me.Text2 = New System.Windows.Forms.Label
        Me.pbProg = New System.Windows.Forms.ProgressBar
        Me.txtProg = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(12, 12)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(330, 20)
        '
        'pbProg
        '
        Me.pbProg.Location = New System.Drawing.Point(12, 38)
        Me.pbProg.Name = "pbProg"
        Me.pbProg.Size = New System.Drawing.Size(330, 20)
        '
        'txtProg
        '
        Me.txtProg.Location = New System.Drawing.Point(12, 64)
        Me.txtProg.Name = "txtProg"
        Me.txtProg.Size = New System.Drawing.Size(249, 20)
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(267, 62)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.Visible = False
        '
        'msgForm
        '
        Me.ClientSize = New System.Drawing.Size(354, 97)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Text2, Me.pbProg, Me.txtProg, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "msgForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Update"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Text2 As System.Windows.Forms.Label
    Friend WithEvents pbProg As System.Windows.Forms.ProgressBar
    Friend WithEvents txtProg As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
