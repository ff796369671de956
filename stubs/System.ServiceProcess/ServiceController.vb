' STAND-IN for the Windows Service Control Manager's System.ServiceProcess.ServiceController, which
' Mono does not implement on Linux. It drives the service through its host here, mono-service:
' Start runs "mono-service -l:LOCK -n:NAME -d:FOLDER EXE"; Stop, Pause and Continue send TERM, USR1
' and USR2 to the PID in LOCK. The service exe and the lock file come from the appSettings
' ServiceExecutable and ServiceLockFile of the program's config file (relative to its folder).
Imports System.Configuration
Imports System.Diagnostics

Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Inherits ComponentModel.Component

        Private eStatus As ServiceControllerStatus = ServiceControllerStatus.Stopped
        Private bPaused As Boolean

        Public Property ServiceName As String = ""

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Return eStatus
            End Get
        End Property

        Private Shared Function Setting(ByVal strKey As String) As String
            Return IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings(strKey)))
        End Function

        ' The PID in the lock file when that process is alive, else 0.
        Private Shared Function LivePid() As Integer
            Dim strLock As String = Setting("ServiceLockFile")
            Dim intPid As Integer
            If IO.File.Exists(strLock) AndAlso Integer.TryParse(IO.File.ReadAllText(strLock).Trim(), intPid) AndAlso IO.Directory.Exists("/proc/" & intPid) Then Return intPid
            Return 0
        End Function

        ''' <summary>Reads the service's state anew: Stopped without a live PID, Paused after a Pause until Continue, else Running.</summary>
        Public Sub Refresh()
            If LivePid() = 0 Then
                bPaused = False
                eStatus = ServiceControllerStatus.Stopped
            Else
                eStatus = If(bPaused, ServiceControllerStatus.Paused, ServiceControllerStatus.Running)
            End If
        End Sub

        Public Sub Start()
            Refresh()
            If eStatus <> ServiceControllerStatus.Stopped Then Throw New InvalidOperationException("Service " & ServiceName & " is already running.")
            Dim strExe As String = Setting("ServiceExecutable")
            Dim oInfo As New ProcessStartInfo("mono-service", String.Format("-l:""{0}"" -n:{1} -d:""{2}"" ""{3}""", Setting("ServiceLockFile"), ServiceName, IO.Path.GetDirectoryName(strExe), strExe))
            oInfo.UseShellExecute = False
            Using oHost As Process = Process.Start(oInfo)
                oHost.WaitForExit()
            End Using
        End Sub

        Public Sub [Stop]()
            Signal("TERM", ServiceControllerStatus.Running, ServiceControllerStatus.Paused)
            bPaused = False
        End Sub

        Public Sub Pause()
            Signal("USR1", ServiceControllerStatus.Running, ServiceControllerStatus.Running)
            bPaused = True
        End Sub

        Public Sub [Continue]()
            Signal("USR2", ServiceControllerStatus.Paused, ServiceControllerStatus.Paused)
            bPaused = False
        End Sub

        ' Sends the signal to the service when its state is one of the two given, else throws as the real one does.
        Private Sub Signal(ByVal strSignal As String, ByVal eAllowed1 As ServiceControllerStatus, ByVal eAllowed2 As ServiceControllerStatus)
            Refresh()
            If eStatus <> eAllowed1 AndAlso eStatus <> eAllowed2 Then Throw New InvalidOperationException("Cannot send " & strSignal & " to service " & ServiceName & " while it is " & eStatus.ToString() & ".")
            Using oKill As Process = Process.Start(New ProcessStartInfo("kill", "-" & strSignal & " " & LivePid()) With {.UseShellExecute = False})
                oKill.WaitForExit()
            End Using
        End Sub

    End Class

End Namespace
