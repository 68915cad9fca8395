' Declares part of the frmReports Windows Form: a shared Boolean flag, plus labels, a group box
' and text boxes for email fields, all held as public WithEvents fields.
Imports BQTimeLock2015Net
Imports System.Data.OleDb
Imports System.Deployment.Application
Imports System.Deployment
Imports System.Data.SqlClient
Imports BQInstrument2015
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so one value serves every frmReports instance; it starts as True.
    ''' </summary>
    Private Shared fbAllowRead As Boolean = True

    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these text boxes' events.
    ''' </summary>
    Public WithEvents txtEmailbody As System.Windows.Forms.TextBox
    Public WithEvents txtEmailTitles As System.Windows.Forms.TextBox
    Public WithEvents txtEmailClientGps As System.Windows.Forms.TextBox
    Public WithEvents txtEmailEmpGps As System.Windows.Forms.TextBox
    Public WithEvents txtEmailAddresses As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label

End Class
