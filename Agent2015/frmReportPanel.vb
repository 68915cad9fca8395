Option Strict Off
Option Explicit On

''' <summary>
''' Asks for a report group name for New and Save As of the report scheduler. Opened with Text
''' "gridFileList" and the group in txtNewQueryName, it adds the chosen report file to that group
''' as it loads.
''' </summary>
Friend Class frmReportPanel
    Inherits System.Windows.Forms.Form

    Public callingForm As String
    ''' <summary>"New" or "Save As".</summary>
    Public newStatus As String
    Public errMessage As String
    Public dialogTop As Integer
    Public dialogLeft As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private ReadOnly Property ff_Reports() As frmReports
        Get
            If TypeOf Owner Is frmReports Then Return CType(Owner, frmReports)
            Return frmReports.DefInstance
        End Get
    End Property

    Private Sub frmReportPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Text = "gridFileList" Then
            ff_Reports.fp_AddReportToGroup(txtNewQueryName.Text.Trim)
            Exit Sub
        End If
        Me.Text = newStatus & " Report Group"
        Me.Location = New System.Drawing.Point(dialogLeft, dialogTop)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ff_Reports.fp_SaveGroupAs(txtNewQueryName.Text, newStatus) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            txtNewQueryName.Focus()
        End If
    End Sub

End Class
