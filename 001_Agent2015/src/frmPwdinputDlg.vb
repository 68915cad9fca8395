Option Strict Off
Option Explicit On

''' <summary>Asks for the SQL Server user's password: Label1 says for whom, TextBox1 takes it and StrtempPwd keeps it after OK ("" after Cancel).</summary>
Public Class frmPwdinputDlg
    Inherits System.Windows.Forms.Form

    Public StrtempPwd As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        StrtempPwd = TextBox1.Text
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
