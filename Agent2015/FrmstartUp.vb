' Holds the state of a startup form as a partial class: fields for server, data file, user and
' password details, plus controls the form uses through WithEvents handlers. Callers set upsize
' and fromOpen before showing the form, then read success and the connection values through
' read-only properties afterwards. The constructor builds the controls, and Dispose releases the
' shared components container together with the base form's resources.
Option Strict On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Data.SqlClient


Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Backing fields for the public properties; the read-only ones can be assigned only from code
    ''' inside this class.
    ''' </summary>
    Private _upsize As Boolean
    Private _success As Boolean
    Private _serverName As String
    Private _dataFileName As String
    Private _userName As String
    Private _passwd As String
    Private _fromOpen As Boolean
    Private populate As Boolean
    Public gs_DBtype As String
    Private ls_ReturnDatabase As String

    Private ls_ConnectString As String
    Private ls_ConnectReports As String
    Private ls_Provider As String
    Private ls_DataProvider As String = ""
    Private ls_DBName As String
    Private li_askforDatafile As Short
    Private lb_fileOK As Boolean
    Private ls_checkSQL As Boolean = False
    Private ls_DBDir As String

    Private li_Version As Short

    Private components As System.ComponentModel.IContainer

    Friend WithEvents AgentBrowseButton As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents D1 As System.Windows.Forms.Label
    Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _FrmStartUp_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FrmStartUp_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FrmStartUp_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FrmStartUp_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents lblDBType As System.Windows.Forms.Label
    Friend WithEvents lblBQDB As System.Windows.Forms.Label
    Friend WithEvents lblCoName As System.Windows.Forms.Label
    Friend WithEvents lblLR As System.Windows.Forms.Label
    Friend WithEvents J As System.Windows.Forms.Label

    ''' <summary>
    ''' Read-write, so the caller can set this flag before the form is shown and read it back
    ''' afterwards.
    ''' </summary>
    Public Property upsize() As Boolean
        Get
            Return _upsize
        End Get
        Set(ByVal value As Boolean)
            _upsize = value
        End Set
    End Property
    Public Property fromOpen() As Boolean
        Get
            Return _fromOpen
        End Get
        Set(ByVal value As Boolean)
            _fromOpen = value
        End Set
    End Property
    ''' <summary>
    ''' There is no setter, so only code inside the class can set _success; callers read it once the
    ''' form closes.
    ''' </summary>
    Public ReadOnly Property success() As Boolean
        Get
            Return _success
        End Get
    End Property
    Public ReadOnly Property ServerName() As String
        Get
            Return (_serverName)
        End Get
    End Property
    ''' <summary>
    ''' Returns _dataFileName, the same way the neighbouring accessors return their own backing
    ''' fields.
    ''' </summary>
    Public ReadOnly Property DataFileNameName() As String
        Get
            Return (_dataFileName)
        End Get
    End Property
    Public ReadOnly Property UserName() As String
        Get
            Return (_userName)
        End Get
    End Property
    Public ReadOnly Property Passwd() As String
        Get
            Return (_passwd)
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents control fields stay Nothing until
    ''' it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose, and only if the container
        ' was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not disposing is true, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
