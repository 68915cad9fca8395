' What the test classes share: the repository's folder, the billing database stand-in, a local SMTP
' server, and closing the modal windows the code opens.
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Windows.Forms

Friend Module TestSupport

    Friend Function RepoRoot() As String
        Dim ls_Dir As String = AppContext.BaseDirectory
        Do Until Directory.Exists(Path.Combine(ls_Dir, "stubs", "billing"))
            ls_Dir = Path.GetDirectoryName(ls_Dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return ls_Dir
    End Function

    ''' <summary>The billing database stand-in, made in pFolder (its SQL Server catalog beside it); its path.</summary>
    Friend Function MakeBillingDB(ByVal pFolder As String) As String
        Dim ls_Bill As String = Path.Combine(pFolder, "bill")
        Dim lpsi As New ProcessStartInfo("/bin/sh", """" & Path.Combine(RepoRoot(), "stubs", "billing", "make-billing-db.sh") & """ """ & ls_Bill & """") With {.UseShellExecute = False}
        lpsi.EnvironmentVariables("AGENT_SQLSERVER_DIR") = Path.Combine(pFolder, "sql")
        Process.Start(lpsi).WaitForExit()
        Return Path.Combine(ls_Bill, "Sample.mdb")
    End Function

    ''' <summary>aiosmtpd on a free local port, writing the maildir pMailDir; its port, once it answers.</summary>
    Friend Function StartSmtp(ByVal pMailDir As String, ByRef pServer As Process) As Integer
        Dim lListener As New TcpListener(Net.IPAddress.Loopback, 0)
        lListener.Start()
        Dim li_Port As Integer = CType(lListener.LocalEndpoint, Net.IPEndPoint).Port
        lListener.Stop()
        pServer = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:" & li_Port & " -c aiosmtpd.handlers.Mailbox """ & pMailDir & """") With {.UseShellExecute = False})
        For li_Try As Integer = 1 To 50
            Try
                Using lClient As New TcpClient("127.0.0.1", li_Port)
                    Return li_Port
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return li_Port
    End Function

    ''' <summary>A running timer that answers the modal windows the code opens: Yes where they have it, else closed.</summary>
    Friend Function AnswerYes() As Timer
        Dim lTimer As New Timer With {.Interval = 200}
        AddHandler lTimer.Tick, Sub()
                                    For Each lForm As Form In Application.OpenForms.Cast(Of Form)().Where(Function(w) w.Modal).ToList()
                                        Dim lYes As Button = lForm.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Contains("Yes"))
                                        If lYes IsNot Nothing Then lYes.PerformClick() Else lForm.Close()
                                    Next
                                End Sub
        lTimer.Start()
        Return lTimer
    End Function

    ''' <summary>
    ''' Closes the modal windows (message boxes, dialogs) the code opens while it is in use and keeps
    ''' their text and type.
    ''' </summary>
    Friend Class DialogCloser
        Implements IDisposable
        Private ReadOnly _timer As New Timer With {.Interval = 200}
        Public ReadOnly Texts As New List(Of String)
        Public ReadOnly Types As New List(Of Type)

        Public Sub New()
            AddHandler _timer.Tick, AddressOf CloseDialogs
            _timer.Start()
        End Sub

        Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs)
            For Each lForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If lForm.Modal Then
                    Types.Add(lForm.GetType())
                    Texts.AddRange(AllText(lForm))
                    lForm.Close()
                End If
            Next
        End Sub

        ''' <summary>The window's caption and texts; a message box keeps its message in a field.</summary>
        Private Shared Function AllText(ByVal pControl As Control) As List(Of String)
            Dim lTexts As New List(Of String) From {pControl.Text}
            Dim lField As Reflection.FieldInfo = pControl.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If lField IsNot Nothing Then lTexts.Add(CStr(lField.GetValue(pControl)))
            For Each lChild As Control In pControl.Controls
                lTexts.AddRange(AllText(lChild))
            Next
            Return lTexts
        End Function

        Public Sub Clear()
            Texts.Clear()
            Types.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Dispose()
        End Sub
    End Class

End Module
