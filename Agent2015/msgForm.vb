Option Strict Off
Option Explicit On

''' <summary>
''' The progress window of the update download: Text2 says what is done, pbProg and txtProg show
''' how far it is. Cancel asks the download loop to stop through gb_CancelPressed.
''' </summary>
Public Class msgForm

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        gb_CancelPressed = True
    End Sub

End Class
