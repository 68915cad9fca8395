Option Strict Off
Option Explicit On

''' <summary>
''' Tells that a newer version is available: txtMessage holds the text, lblLink.Tag the address
''' of the list of changes, opened when the link is clicked.
''' </summary>
Public Class frmUpdate

    Private Sub lblLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        Try
            Process.Start(New ProcessStartInfo(CStr(lblLink.Tag)))
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, My.Resources.ApplicationName, True)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
