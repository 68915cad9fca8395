Option Strict Off
Option Explicit On

''' <summary>A small window that tells the user a SQL Server connection is being made (lblStatus).</summary>
Public Class frmSQLConnStatus
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As frmSQLConnStatus

    ''' <summary>The shared status window, created again after it was closed.</summary>
    Public Shared Property DefInstance() As frmSQLConnStatus
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmSQLConnStatus()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmSQLConnStatus)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = My.Resources.ApplicationName
    End Sub
End Class
