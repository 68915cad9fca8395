' Stand-in for System.ServiceProcess.ServiceController, whose Mono version throws "not implemented".
' The service runs under mono-service, which writes the service's process id to its lock file
' (/tmp/<assembly file name>.lock by default). The service is installed here when its assembly
' AgentService2015.exe is found: the file named by AGENT_SERVICE_EXE, or the one next to the program.
Imports System.Diagnostics
Imports System.IO
Imports System.Threading

Namespace Global.System.ServiceProcess

    Public Class ServiceController
        Inherits ComponentModel.Component

        Private Const AgentServiceName As String = "Agent 2015"
        Private Const AgentServiceAssembly As String = "AgentService2015.exe"
        Private _assembly As String

        Public Shared Function GetServices() As ServiceController()
            Dim exe As String = Environment.GetEnvironmentVariable("AGENT_SERVICE_EXE")
            If String.IsNullOrEmpty(exe) Then exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, AgentServiceAssembly)
            If Not File.Exists(exe) Then Return New ServiceController() {}
            Dim service As New ServiceController
            service._assembly = Path.GetFullPath(exe)
            Return New ServiceController() {service}
        End Function

        Public ReadOnly Property DisplayName() As String
            Get
                Return AgentServiceName
            End Get
        End Property

        ' Running while the lock file names a live process.
        Public ReadOnly Property Status() As ServiceControllerStatus
            Get
                Return If(ProcessId() > 0, ServiceControllerStatus.Running, ServiceControllerStatus.Stopped)
            End Get
        End Property

        ' mono-service ends the service (OnStop) on SIGTERM.
        Public Sub [Stop]()
            Dim pid As Integer = ProcessId()
            If pid = 0 Then Throw New InvalidOperationException("Cannot stop " & AgentServiceName & " service on computer '.'.")
            Process.Start("kill", "-TERM " & pid).WaitForExit()
        End Sub

        Public Sub Start()
            If ProcessId() > 0 Then Throw New InvalidOperationException("An instance of the service is already running.")
            Dim info As New ProcessStartInfo("mono-service", "-d:""" & Path.GetDirectoryName(_assembly) & """ """ & _assembly & """")
            info.UseShellExecute = False
            Process.Start(info).WaitForExit()
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus)
            While Status <> desiredStatus
                Thread.Sleep(250)
            End While
        End Sub

        Private Function LockFile() As String
            Return "/tmp/" & Path.GetFileName(_assembly) & ".lock"
        End Function

        Private Function ProcessId() As Integer
            Dim pid As Integer
            If Not File.Exists(LockFile()) OrElse Not Integer.TryParse(File.ReadAllText(LockFile()).Trim(), pid) Then Return 0
            If Not Directory.Exists("/proc/" & pid) Then Return 0
            Return pid
        End Function

    End Class

End Namespace
