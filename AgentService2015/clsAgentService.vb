Option Strict Off
Option Explicit On

Imports System.Timers
Imports System.Threading
Imports CrystalDecisions.CrystalReports.Engine

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase

    Dim components As System.ComponentModel.IContainer

    Dim myService As System.ServiceProcess.ServiceController
    Dim ptsql As String
    Dim lb_RptErr As Boolean = False


    Dim TmrTC As New System.Timers.Timer(1000)
    Public Shared ls_StartDate As String
    Public Shared ls_EndDate As String

#Region " Component Designer generated code "

    'Service overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <System.Diagnostics.DebuggerNonUserCode()> _
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one user Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New clsAgentService}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Component Designer
    'Do not modify the following code with the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ServiceName = "Agent 2015"

    End Sub

#End Region

    Public Sub New()
        MyBase.New()

        Try

            'This Call is required by the Component Designer.
            InitializeComponent()
        Catch ex As Exception

        End Try
    End Sub


    'This routine is called from Windows to start the service.
    Protected Overrides Sub OnStart(ByVal args() As String)

        Dim l_ReturnValue As Boolean = False

        ' A False result means setup succeeded and the timer starts; True stops the service.
        l_ReturnValue = setValues()
        If l_ReturnValue = False Then

            ff_WriteTimerValue()

            AddHandler TmrTC.Elapsed, AddressOf Me.tmrTC_Tick

            TmrTC.Enabled = True
        Else
            'Quit the function
            Me.Stop()
            Exit Sub
        End If

    End Sub


    'This routine handles what happens if the service stops or is stopped.
    Protected Overrides Sub OnStop()

        If TmrTC.Enabled = True Then
            TmrTC.Enabled = False
            'Stop running timer tick events
            RemoveHandler TmrTC.Elapsed, AddressOf Me.tmrTC_Tick
            If cnGlobal.State <> ConnectionState.Closed Then
                cnGlobal.Close()
            End If
            If conAG.State <> ConnectionState.Closed Then
                conAG.Close()
            End If

        End If

    End Sub

    Public Sub tmrTC_Tick(ByVal pSender As Object, ByVal pArgs As System.Timers.ElapsedEventArgs)
        Dim mintDif As Object
        Dim dblNumDif As Object
        Dim mintMinDif As Object
        Dim mintDD As Object

        'Lock the critical zone of function
        SyncLock Me
            If gi_TimerinProgress Then
                Exit Sub
            End If
            gi_TimerinProgress = True
        End SyncLock

        Try

            ' A non-numeric setting is reloaded from the registry and this tick is skipped; the
            ' next tick retries.
            If Not IsNumeric(gs_NotifyMinutes) Then
                gs_NotifyMinutes = gf_GetRegSetting("NotifyMinutes", "")
                Exit Sub
            End If

            dblNumDif = Trim(gs_NotifyMinutes)
            If dblNumDif = "" Or dblNumDif = "0" Then
                Exit Sub
            End If

            mintDif = DateDiff(DateInterval.Minute, fv_lastQueryTime, Now())
            mintDD = DateDiff(DateInterval.Second, fv_lastQueryTime, Now())

            ' With NotifyMinutes 5 and 170 seconds elapsed, 300 - 170 = 130 gives "2:10"; 125
            ' gives "2:5", since seconds are not padded.
            mintMinDif = (dblNumDif * 60) - mintDD
            If mintMinDif < 0 Then
                gs_Monitor = "00:00"
            Else
                gs_Monitor = CStr(mintMinDif \ 60) & ":" & mintMinDif Mod 60
            End If


            If mintDif >= CInt(dblNumDif) Then

                ' Forcing this True makes the report check below always pass after a query run; it
                ' is cleared again before leaving the Try.
                gb_AfterLoad = True
                fv_lastQueryTime = Now()
                gi_TimerinProgress = True

                ' Each step has its own Try so a failure in one still lets the later steps run.
                Try
                    fp_RunTCQuery()
                Catch e As Exception

                End Try

                Try
                    fp_RunELQuery()
                Catch e As Exception

                End Try
                ' The interval is counted again from when the queries finish, so slow queries
                ' never shorten the gap to the next run.
                fv_lastQueryTime = Now


                If gf_GetRegSetting("ScheduledReportsOff", "false").ToLower = "false" Then


                    If gs_LastTmrProcCall < gf_GetDecimalDate(System.TimeZone.CurrentTimeZone.ToUniversalTime(Now.Date)) Or gi_IsCurrentReport = -1 Or gb_AfterLoad Then
                        'if laastall = ?? or laast call diff from toay or initstate iscurrentset=-1

                        gi_TimerinProgress = True

                        ' AndAlso short-circuits, so gs_RunAtTime is parsed only when
                        ' gb_RunAt is True; an unparsable value then throws to the outer handler and
                        ' alerts are skipped for that run.
                        If Not (gb_RunAt AndAlso CDate(gs_RunAtTime).TimeOfDay > Now.TimeOfDay) Then
                            Try
                                fp_AutoReport()
                            Catch e As Exception

                            End Try
                        End If
                        gi_IsCurrentReport = 0
                    End If
                End If
                gi_TimerinProgress = True
                If Not (gb_RunAlertsAt AndAlso CDate(gs_RunAlertsAtTime).TimeOfDay > Now.TimeOfDay) Then
                    Try
                        fp_SendAlterts()

                    Catch e As Exception

                    End Try

                End If

                ff_WriteTimerValue()

            End If
            gb_AfterLoad = False

        Catch ex As Exception
            WriteToEventLog("tmrTC_Tick - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")

        Finally
            ' This also runs on the early Exit Sub paths.
            gi_TimerinProgress = False

        End Try


    End Sub


End Class
