Option Strict Off
Option Explicit On

''' <summary>Asks for the SQL Server user's password in the frmPrompt window: Label1 says for whom, TextBox1 takes it and StrtempPwd keeps it after OK ("" after Cancel).</summary>
Public Class frmPwdinputDlg
    Inherits frmPrompt

    Public StrtempPwd As String = ""

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        StrtempPwd = TextBox1.Text
    End Sub
End Class
