Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Infragistics.Win.UltraWinTabControl
Imports BQLANW
Imports System.ServiceProcess
Imports System.Threading.Thread

Partial Public Class frmAgent

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Declared WithEvents, so any method in this class whose Handles clause names this field stays
    ''' wired to whatever control the field holds; assigning a new control moves those handlers to
    ''' it.
    ''' </summary>
    Public WithEvents chkDaily As System.Windows.Forms.CheckBox
    Public WithEvents chkWeekly As System.Windows.Forms.CheckBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each weekday has its own field rather than an array entry, so code that loops over days must
    ''' list all seven by name; Thursday uses the suffix Thur, unlike the three-letter suffixes of
    ''' the other six.
    ''' </summary>
    Public WithEvents chkDayWed As System.Windows.Forms.CheckBox
    Public WithEvents chkDaySun As System.Windows.Forms.CheckBox
    Public WithEvents chkDayTue As System.Windows.Forms.CheckBox
    Public WithEvents chkDayMon As System.Windows.Forms.CheckBox
    Public WithEvents chkDaySat As System.Windows.Forms.CheckBox
    Public WithEvents chkDayFri As System.Windows.Forms.CheckBox
    Public WithEvents chkDayThur As System.Windows.Forms.CheckBox
    Public WithEvents chkEmpID As System.Windows.Forms.CheckBox
    Public WithEvents lblOthHrs2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the txt prefix, this and the other txt members below are Labels, so users cannot
    ''' edit them and only code can change their text.
    ''' </summary>
    Public WithEvents txtOthr2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Being Public, these Labels can be read or set from code outside the form as well as inside
    ''' it.
    ''' </summary>
    Public WithEvents txtOthr1 As System.Windows.Forms.Label
    Public WithEvents lblOthHrs1 As System.Windows.Forms.Label
    Public WithEvents txtAHol As System.Windows.Forms.Label
    Public WithEvents txtXTime As System.Windows.Forms.Label
    Public WithEvents txtOTime As System.Windows.Forms.Label
#End Region


End Class
