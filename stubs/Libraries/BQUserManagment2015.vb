' Stands in for the vendor's user and licence management window (BQUserManagment2015): a plain
' window that keeps the values the code sets (see ShowLicensingConsole in frmAgent.OpenDatabase.vb and
' FrmStartUp.FinishAndSave.vb) and says that user management is not part of this build. It changes nothing.

Imports System.Drawing
Imports System.Windows.Forms

Namespace BQUserManagment2015

    Public Class frmUserManagment
        Inherits Form

        Public Shared gi_SetupVelroVioUsersHelpID As Integer
        Public Shared gi_ActivateVelroVioHelpID As Integer
        Public Shared gi_EmployeeGroupHelpID As Integer
        Public Shared gi_LicenseHelpID As Integer
        Public Shared gi_UserHelpID As Integer

        Public connectionString As String
        Public gs_prodVersion As String
        Public gs_ProdCode As String
        Public gsDwData As String

        Public Sub New(ByVal appCode As String, ByVal registryPath As String, ByVal helpFilePath As String, ByVal extra As String)
            Text = "User Management"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(360, 110)

            Dim message As New Label With {
                .Text = "User and licence management is not part of this build (" & appCode & ").",
                .Location = New Point(12, 12),
                .Size = New Size(336, 48)}
            Dim ok As New Button With {
                .Text = "OK",
                .DialogResult = DialogResult.OK,
                .Location = New Point(273, 72),
                .Size = New Size(75, 25)}
            Controls.Add(message)
            Controls.Add(ok)
            AcceptButton = ok
            CancelButton = ok
        End Sub

    End Class

End Namespace
