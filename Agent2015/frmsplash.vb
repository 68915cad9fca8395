Option Strict Off
Option Explicit On

''' <summary>
''' The start window: the program's name and a progress bar while mdlMain.main opens the
''' databases. Opened from Help > About (isCalledFromMenu) it shows the version and closes on a
''' click or a key.
''' </summary>
Public Class frmsplash
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As frmsplash
    Public isCalledFromMenu As Boolean

    ''' <summary>The shared splash window, created again after it was closed.</summary>
    Public Shared Property DefInstance() As frmsplash
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmsplash()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmsplash)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        lblTitle.Text = My.Resources.ApplicationName & " " & My.Resources.ApplicationYear
        lblVersion.Text = "Version " & Application.ProductVersion
    End Sub

    Private Sub fp_CloseFromMenu(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click, lblTitle.Click, lblVersion.Click, MyBase.KeyDown
        If isCalledFromMenu Then Me.Close()
    End Sub
End Class
