' Shows a window listing the employees whose BQUsers entry carries one of seven product license
' codes, read over the shared connection cnGlobal into an Infragistics grid. Loading the form
' fills the grid, then restores its saved position, size, maximized state and auto-fit choice from
' settings under "AG2015"; closing it writes those values back. The refresh button reruns the same
' query. Each time the grid is bound, the layout handler sets column captions and widths, and the
' checkbox switches the grid between two auto-fit modes.
Imports VB = Microsoft.VisualBasic
Imports BQMainSvcClient2015
Imports AgentAlertDll2015.mdlStandard
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports BQTimeLock2015Common

Public Class bqusers
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared instance handed out by DefInstance; it is replaced whenever it is Nothing or has been
    ''' disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As bqusers
    Private Shared m_InitializingDefInstance As Boolean

    Public Shared Property DefInstance() As bqusers
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is True only while the constructor below runs.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New bqusers()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As bqusers)
            m_vb6FormDefInstance = Value
        End Set
    End Property
	
	Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click
        Try

            Cursor.Current = Cursors.WaitCursor
            ' fp_GetBQUsers catches and reports its own errors, so this handler's Catch only sees
            ' failures outside the query.
            fp_GetBQUsers()
            Cursor.Current = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

    Private Sub bqusers_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load


        Try

            Me.BackColor = gc_formColor

            fp_GetBQUsers()


            ' "2" is written by the Closed handler when the form was maximized; in any other case
            ' the saved bounds are read, and the form's current values act as defaults when
            ' nothing was saved yet.
            If gf_GetRegSetting("AG2015", Me.Name, "State", "0") <> "2" Then
                Me.Top = gf_GetRegSetting("AG2015", Me.Name, "Top", Me.Top)
                Me.Left = gf_GetRegSetting("AG2015", Me.Name, "Left", Me.Left)
                Me.Width = gf_GetRegSetting("AG2015", Me.Name, "Width", Me.Width)
                Me.Height = gf_GetRegSetting("AG2015", Me.Name, "Height", Me.Height)
                System.Windows.Forms.Application.DoEvents()
            Else
                Me.WindowState = Windows.Forms.FormWindowState.Maximized
            End If

            ' The default "1" equals CheckState.Checked, so auto-fit starts on. If this changes
            ' the checked value, CheckedChanged applies the matching auto-fit mode.
            chkAutoFitColumnsBQU.CheckState = gf_GetRegSetting("AG2015", Me.Name, "AFC", "1")

            'setup the form(s)
            Me.Show()
            Me.BringToFront()
            System.Windows.Forms.Application.DoEvents()

            gp_cnGlobal(False, "")

        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


    Private Sub bqusers_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed

        If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
            ' Only the state is saved here, so the last normal bounds stay as they were; Load
            ' skips reading them when the state is "2".
            gf_SaveRegSetting("AG2015", Me.Name, "State", "2")
        Else
            gf_SaveRegSetting("AG2015", Me.Name, "Top", Me.Top)
            gf_SaveRegSetting("AG2015", Me.Name, "Height", Me.Height)
            gf_SaveRegSetting("AG2015", Me.Name, "Width", Me.Width)
            gf_SaveRegSetting("AG2015", Me.Name, "Left", Me.Left)
            gf_SaveRegSetting("AG2015", Me.Name, "State", "0")
        End If
        ' Stored as the CheckState number, which the Load handler reads back.
        gf_SaveRegSetting("AG2015", Me.Name, "AFC", chkAutoFitColumnsBQU.CheckState)

    End Sub

    ''' <summary>
    ''' Rebuilds the list: runs the query into a fresh DataSet, binds the grid to the "Employee"
    ''' table, and pads the list with a SUPERVISOR row when it is short.
    ''' </summary>
    Private Sub fp_GetBQUsers()

        Dim cmd As OleDbCommand
        Dim da As OleDbDataAdapter
        Dim ds As DataSet
        Dim ls_SQL As String
        Dim dr As DataRow
        Dim ugrp_BQUser As UltraGridRow

        Try

            Cursor.Current = Cursors.WaitCursor

            cmd = New OleDbCommand
            ds = New DataSet
            da = New OleDbDataAdapter

            With cmd
                .CommandType = CommandType.Text
                .Connection = cnGlobal
            End With

            ls_SQL = "SELECT BQUsers.EmployeeID, Employee.EmpFName, Employee.EmpLName "
            ls_SQL = ls_SQL & "FROM BQUsers INNER JOIN Employee ON BQUsers.EmployeeID = Employee.EmployeeID "
            ' Each IN value is the resource product code followed by one of seven suffixes: E, P,
            ' B, L, AE, AB or AP.
            ls_SQL = ls_SQL & "WHERE (((BQUsers.Misc1)IN ('" & My.Resources.BillQuickProductCode & "E','" & My.Resources.BillQuickProductCode & "P','" & My.Resources.BillQuickProductCode & "B','" & My.Resources.BillQuickProductCode & "L','" & My.Resources.BillQuickProductCode & "AE','" & My.Resources.BillQuickProductCode & "AB','" & My.Resources.BillQuickProductCode & "AP')));"

            cmd.CommandText = ls_SQL

            da.SelectCommand = cmd

            If ds.Tables("Employee") Is Nothing = False Then
                ds.Tables("Employee").Clear()
            End If

            da.Fill(ds, "Employee")

            ' Setting the data source raises InitializeLayout, which needs the three column names
            ' selected above.
            DefInstance.BQUserGrid.DataSource = ds.Tables("Employee")

            ' At most one placeholder row is added, however large the gap: with gi_BQUserCount 5
            ' and 3 rows returned, one SUPERVISOR row makes 4.
            If ds.Tables("Employee").Rows.Count < gi_BQUserCount Then
                ' AddNew goes through the band of the bound grid, so the new row sits in the bound
                ' table.
                ugrp_BQUser = Me.BQUserGrid.DisplayLayout.Bands(0).AddNew
                ugrp_BQUser.Cells("EmployeeID").Value = "SUPERVISOR"
                ugrp_BQUser.Cells("EmpFName").Value = "SUPERVISOR"
                ugrp_BQUser.Cells("EmpLName").Value = "SUPERVISOR"
            End If

            DefInstance.BQUserGrid.Refresh()

            DefInstance.Text = "Current BillQuick Users"
            System.Windows.Forms.Application.DoEvents()

            ds.Dispose()
            da.Dispose()
            cmd = Nothing
            dr = Nothing

            Cursor.Current = Cursors.Default
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

    ''' <summary>
    ''' Column keys must match the query's column names, or the lookups below fail.
    ''' </summary>
    Private Sub BQUserGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BQUserGrid.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        Dim band As UltraGridBand = e.Layout.Bands(0)

        With band

            ' Widths are in pixels and act as starting sizes; auto-fit may later resize them.
            .Columns("EmployeeID").Header.Caption = "ID"
            .Columns("EmployeeID").Width = 90
            .Columns("EmpFName").Header.Caption = "First Name"
            .Columns("EmpFName").Width = 120
            .Columns("EmpLName").Header.Caption = "Last Name"
            .Columns("EmpLName").Width = 120

        End With


        Call fp_SetGridlayout(e, False)

    End Sub

    ''' <summary>
    ''' Checked stretches every column to fill the grid using row layout; unchecked keeps the set
    ''' widths and widens only the last column to fill the remaining space.
    ''' </summary>
    Private Sub chkAutoFitColumnsBQU_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoFitColumnsBQU.CheckedChanged
        Dim ll_chksts As Object

        ll_chksts = sender.checked

        If ll_chksts = True Then
            Me.BQUserGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            Me.BQUserGrid.DisplayLayout.Bands(0).UseRowLayout = True
        Else
            Me.BQUserGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            Me.BQUserGrid.DisplayLayout.Bands(0).UseRowLayout = False
        End If
    End Sub

End Class
