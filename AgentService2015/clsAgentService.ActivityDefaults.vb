' Loads configurable activity codes, clears per-combo filter tables, saves the last query time to
' the registry, and builds the opening text of past-due notification emails. These helpers are
' independent of each other. They communicate only through class-level state: the gs_DefaultGEN*
' globals, the ds_Filters dataset, fv_lastQueryTime and gs_ExpenseLog_CusLabels.
Imports System.Data.OleDb
Imports AgentService2015.clsTimersAgntSvc
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient


Partial Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase


    ''' <summary>
    ''' Each of the four activity codes is read from the "ACTIVITY" settings section. An empty
    ''' result falls back to a built-in code, so an empty "VAC" setting leaves gs_DefaultGENVAC as
    ''' "GEN:VAC".
    ''' </summary>
    Sub gp_GetActivityDefaults(ByVal connRpt As Data.OleDb.OleDbConnection)
        Dim rsAdo As String

        Try

            rsAdo = gf_GetSettings(connRpt, "ACTIVITY", "VAC")
            If rsAdo <> "" Then
                gs_DefaultGENVAC = rsAdo
            Else
                gs_DefaultGENVAC = "GEN:VAC"
            End If

            rsAdo = gf_GetSettings(connRpt, "ACTIVITY", "SICK")
            If rsAdo <> "" Then
                gs_DefaultGENSICK = rsAdo
            Else
                gs_DefaultGENSICK = "GEN:SICK"
            End If

            rsAdo = gf_GetSettings(connRpt, "ACTIVITY", "HOL")
            If rsAdo <> "" Then
                gs_DefaultGENHOL = rsAdo
            Else
                gs_DefaultGENHOL = "GEN:HOL"
            End If


            rsAdo = gf_GetSettings(connRpt, "ACTIVITY", "COMP")

            If rsAdo <> "" Then
                gs_DefaultGENCOMP = rsAdo
            Else
                gs_DefaultGENCOMP = "GEN:COMP"
            End If


        Catch ex As Exception
            ' Any exception resets all four codes to their built-in values, including those
            ' already read successfully. This keeps the globals from mixing database and fallback
            ' values.
            WriteToEventLog("gp_GetActivityDefaults - Error Loading Activity defaults, set to default", "Agent Service 2015", EventLogEntryType.Error, "VelroVio")
            gs_DefaultGENVAC = "GEN:VAC"
            gs_DefaultGENSICK = "GEN:SICK"
            gs_DefaultGENHOL = "GEN:HOL"
            gs_DefaultGENCOMP = "GEN:COMP"
        End Try


    End Sub

    ''' <summary>
    ''' Combo orders "3" to "6" map to tables _SelectItem1 to _SelectItem4, so "5" removes
    ''' _SelectItem3. Any other value does nothing. Each removal happens only when the dataset and
    ''' that table exist, so repeated calls for the same order are harmless.
    ''' </summary>
    Private Sub fp_ResetDataTable(ByVal pComboOrder As String)

        Try

            Select Case pComboOrder
                Case "3"
                    If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem1") Is Nothing Then
                        ds_Filters.Tables.Remove("_SelectItem1")
                    End If
                Case "4"
                    If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem2") Is Nothing Then
                        ds_Filters.Tables.Remove("_SelectItem2")
                    End If
                Case "5"
                    If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem3") Is Nothing Then
                        ds_Filters.Tables.Remove("_SelectItem3")
                    End If
                Case "6"
                    If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem4") Is Nothing Then
                        ds_Filters.Tables.Remove("_SelectItem4")
                    End If
            End Select


        Catch ex As Exception
            WriteToEventLog("fp_ResetDataTable - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "VelroVio")
        End Try

    End Sub

    Function ff_WriteTimerValue()

        Dim lvCurrDate As Date
        Dim lvRegValue As String
        Try

            ' The time parts are joined with "?" and are not zero-padded, so a time of 14:05:09
            ' ends the value with "14?5?9".
            lvCurrDate = fv_lastQueryTime

            lvRegValue = lvCurrDate.Year & "?"
            lvRegValue = lvRegValue & lvCurrDate.Month & "?"
            lvRegValue = lvRegValue & lvCurrDate.Day & "?"
            lvRegValue = lvRegValue & lvCurrDate.Hour & "?"
            lvRegValue = lvRegValue & lvCurrDate.Minute & "?"
            lvRegValue = lvRegValue & lvCurrDate.Second

            ' The service timer value is saved and the agent timer value is blanked in the same
            ' step. The empty Catch swallows any failure, so callers get no indication of whether
            ' either write happened.
            gp_WritetoReg("LastServiceTimerValue", lvRegValue)
            gp_WritetoReg("LastAgentTimerValue", "")


        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Only the email header is returned. It ends with "STATUS OF ...: " and no line break, so the
    ''' caller can append the status text directly.
    ''' </summary>
    Private Function ff_NotificationMessage(ByVal IsExpense As Boolean) As String

        Dim ReturnMessage As String = ""
        Dim lvMessage As String = ""

        If IsExpense = False Then
            lvMessage = "Hello:" & vbCrLf & vbCrLf
            lvMessage = lvMessage & "This email is sent to you by VelroVio Agent Time Card Monitoring. Your time card is past due. Please complete it as soon as possible." & vbCrLf & vbCrLf
            lvMessage = lvMessage & "Thank You." & vbCrLf
            lvMessage = lvMessage & "-----------------------------------------------------------------" & vbCrLf
            lvMessage = lvMessage & "STATUS OF YOUR TIME CARD: "
        Else
            lvMessage = "Hello:" & vbCrLf & vbCrLf
            ' For expenses, the first custom label is used as the document name both here and in
            ' the status line.
            lvMessage = lvMessage & "This email is sent to you by VelroVio Agent Expense Monitoring. Your " & gs_ExpenseLog_CusLabels(0) & " is past due. Please complete it as soon as possible." & vbCrLf & vbCrLf
            lvMessage = lvMessage & "Thank You." & vbCrLf
            lvMessage = lvMessage & "-----------------------------------------------------------------" & vbCrLf
            lvMessage = lvMessage & "STATUS OF YOUR " & gs_ExpenseLog_CusLabels(0) & ": "
        End If

        ReturnMessage = lvMessage

        Return ReturnMessage

    End Function

End Class
