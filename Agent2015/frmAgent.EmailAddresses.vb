Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the report scheduler. The main window and its timer stay off while it is open; its
    ''' Close tool turns them on again. pShowSchedule opens it on the scheduling tab.
    ''' </summary>
    Friend Sub fp_Reports(ByVal pShowSchedule As Boolean)
        Try
            Cursor.Current = Cursors.WaitCursor
            tmrTC.Enabled = False
            Dim lfrm_Reports As frmReports = frmReports.DefInstance
            If pShowSchedule Then
                lfrm_Reports.ssTab.SelectedTab = lfrm_Reports.ssTab.Tabs("Report Scheduling and Auto Run Settings")
            End If
            Me.Enabled = False
            lfrm_Reports.Show()
            lfrm_Reports.BringToFront()
        Catch ex As Exception
            Me.Enabled = True
            tmrTC.Enabled = True
            gp_ExceptionHandler(ex, False, "fp_Reports", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The e-mail addresses of the employees in the comma-separated employee groups, joined with
    ''' commas; empty addresses are left out. Nothing for blank input or after an error.
    ''' </summary>
    Public Function ff_groupEmailAddresses(ByVal ls_EmailGroups As String) As String
        Return ff_EmpEmailAddresses("SELECT Employee.EmpEmail FROM Employee INNER JOIN EmployeeGroupDetail ON Employee.EmployeeID = EmployeeGroupDetail.EmployeeID " & _
                                    "WHERE EmployeeGroupDetail.EGID IN ({0});", ls_EmailGroups, "ff_groupEmailAddresses")
    End Function

    ''' <summary>
    ''' The e-mail addresses of the employees holding any of the comma-separated titles, joined
    ''' with commas. Nothing for blank input or after an error.
    ''' </summary>
    Public Function ff_titleEmpAddresses(ByVal ls_EmailTitles As String) As String
        Return ff_EmpEmailAddresses("SELECT Employee.EmpEmail FROM Employee WHERE EmpTitle IN ({0});", ls_EmailTitles, "ff_titleEmpAddresses")
    End Function

    ''' <summary>
    ''' The non-empty EmpEmail values that pSQL reads, its IN list ({0}) filled from the
    ''' comma-separated values of pList, joined with commas; errors are shown under pTitle.
    ''' </summary>
    Private Function ff_EmpEmailAddresses(ByVal pSQL As String, ByVal pList As String, ByVal pTitle As String) As String
        Dim rs As OleDbDataReader = Nothing
        Try
            If MyTrim(pList) = "" Then Exit Function
            Dim ls_InClause As String = ""
            Dim lcmd As New OleDbCommand("", cnGlobal)
            For Each ls_Value As String In Split(pList, ",")
                ls_InClause = ls_InClause & If(ls_InClause = "", "?", ",?")
                lcmd.Parameters.AddWithValue("?", ls_Value.Trim())
            Next
            lcmd.CommandText = String.Format(pSQL, ls_InClause)
            If cnGlobal.State <> ConnectionState.Open Then cnGlobal.Open()
            Dim ls_AddressList As String = ""
            rs = lcmd.ExecuteReader()
            Do While rs.Read()
                If Not IsDBNull(rs("EmpEmail")) AndAlso rs("EmpEmail") & "" <> "" Then
                    ls_AddressList = ls_AddressList & If(ls_AddressList = "", "", ",") & rs("EmpEmail")
                End If
            Loop
            lcmd.Dispose()
            Return ls_AddressList
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, pTitle, True)
        Finally
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
        End Try
    End Function

End Class
