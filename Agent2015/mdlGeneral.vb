Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Module mdlGeneral

    ''' <summary>
    ''' Reads the activity codes that the billing database uses for vacation, sick, holiday and
    ''' comp time into gs_DefaultGENVAC, gs_DefaultGENSICK, gs_DefaultGENHOL and gs_DefaultGENCOMP.
    ''' An empty setting takes the built-in code; any failure sets all four to the built-in codes.
    ''' </summary>
    Friend Sub gp_GetActivityDefaults(ByVal connRpt As OleDbConnection)
        Dim ls_Value As String
        Try
            ls_Value = gf_GetSettings(connRpt, "ACTIVITY", "VAC") & ""
            gs_DefaultGENVAC = If(ls_Value <> "", ls_Value, "GEN:VAC")
            ls_Value = gf_GetSettings(connRpt, "ACTIVITY", "SICK") & ""
            gs_DefaultGENSICK = If(ls_Value <> "", ls_Value, "GEN:SICK")
            ls_Value = gf_GetSettings(connRpt, "ACTIVITY", "HOL") & ""
            gs_DefaultGENHOL = If(ls_Value <> "", ls_Value, "GEN:HOL")
            ls_Value = gf_GetSettings(connRpt, "ACTIVITY", "COMP") & ""
            gs_DefaultGENCOMP = If(ls_Value <> "", ls_Value, "GEN:COMP")
        Catch ex As Exception
            gs_DefaultGENVAC = "GEN:VAC"
            gs_DefaultGENSICK = "GEN:SICK"
            gs_DefaultGENHOL = "GEN:HOL"
            gs_DefaultGENCOMP = "GEN:COMP"
        End Try
    End Sub

    ''' <summary>
    ''' Plays a wave file once, without waiting for it to end. A missing file or a machine without
    ''' sound plays nothing.
    ''' </summary>
    Friend Sub gp_playSound(ByVal ps_SoundFile As String)
        Try
            If IO.File.Exists(ps_SoundFile) Then
                Dim lo_Player As New System.Media.SoundPlayer(ps_SoundFile)
                lo_Player.Play()
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "gp_playSound", False)
        End Try
    End Sub

End Module
