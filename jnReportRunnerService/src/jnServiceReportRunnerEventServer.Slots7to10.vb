' Polls the child processes held in worker slots 7 to 10 of the report runner service and frees
' the slots whose processes have finished. Each slot has its own process, in-use flag and string,
' and all four slots share the intMaxBatchProcesses counter. When a slot's process has exited, its
' exit code is logged, a status notification is sent, the process is closed, the slot's flag and
' string are cleared and the counter goes up by one. A slot whose process is still running is only
' reported, by a notification if it is responding or by an error log entry if not, and it stays
' held.
Partial Public Class jnServiceReportRunnerEventServer

    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' Polls worker slot 7. _process7 must be set before this is called, since HasExited is read
    ''' before any null check. CheckProcess8 to CheckProcess10 follow the same steps for their
    ''' slots.
    ''' </summary>
    Private Sub CheckProcess7()


        If _process7.HasExited Then
            ' Both outcomes are logged as warnings and only the text differs: an exit code of 3
            ' gives "Runner Command 7 exited with error 3".
            If _process7.ExitCode = 0 Then
                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 7 has completed normally " & _process7.ExitCode, EventLogEntryType.Warning)
            Else

                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 7 exited with error " & _process7.ExitCode, EventLogEntryType.Warning)
            End If

            ' The exited case passes an empty last argument, while the running case below passes
            ' the process name and Id there.
            jnSendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 7", "")

            If _process7 Is Nothing = False Then
                ' Close comes after every read of ExitCode, because a closed process object can no
                ' longer report its exit code.
                _process7.Close()
            End If
            ' These three resets happen only in the exited branch, so a slot whose process is
            ' still running keeps its claim.
            myProcess_7_InUse = False
            strProcess7 = ""
            ' Each exit handled here adds exactly one to the shared counter.
            intMaxBatchProcesses = intMaxBatchProcesses + 1
        ElseIf _process7.Responding Then
            jnSendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 7", _process7.ProcessName & " Id: " & _process7.Id.ToString)
        Else
            ' Reached only when the process is still running and Responding is false; nothing is
            ' reset, so the slot stays marked in use.
            EventLog.WriteEntry("Report Run Event Runner", "Batch Event Processor 7 is an Unexpected Process state? ", EventLogEntryType.Error)

        End If


    End Sub

    ''' <summary>
    ''' Slot 8 uses _process8, myProcess_8_InUse and strProcess8, and _process8 must be set before
    ''' this is called.
    ''' </summary>
    Private Sub CheckProcess8()

        If _process8.HasExited Then
            If _process8.ExitCode = 0 Then
                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 8 has completed normally " & _process8.ExitCode, EventLogEntryType.Warning)
            Else

                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 8 exited with error " & _process8.ExitCode, EventLogEntryType.Warning)
            End If
            jnSendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 8", "")
            If _process8 Is Nothing = False Then

                _process8.Close()
            End If
            myProcess_8_InUse = False
            strProcess8 = ""
            ' As with slot 7, the counter rises only after the process has exited and been closed.
            intMaxBatchProcesses = intMaxBatchProcesses + 1
        ElseIf _process8.Responding Then
            jnSendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 8", _process8.ProcessName & " Id: " & _process8.Id.ToString)
        Else
            EventLog.WriteEntry("Report Run Event Runner", "Batch Event Processor 8 is an Unexpected Process state? ", EventLogEntryType.Error)

        End If

    End Sub

    ''' <summary>
    ''' Slot 9 uses _process9, myProcess_9_InUse and strProcess9, and _process9 must be set before
    ''' this is called.
    ''' </summary>
    Private Sub CheckProcess9()
        If _process9.HasExited Then
            If _process9.ExitCode = 0 Then
                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 9 has completed normally " & _process9.ExitCode, EventLogEntryType.Warning)
            Else

                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 9 exited with error " & _process9.ExitCode, EventLogEntryType.Warning)
            End If
            jnSendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 9", "")
            If _process9 Is Nothing = False Then

                _process9.Close()
            End If
            myProcess_9_InUse = False
            strProcess9 = ""
            intMaxBatchProcesses = intMaxBatchProcesses + 1
        ElseIf _process9.Responding Then
            jnSendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 9", _process9.ProcessName & " Id: " & _process9.Id.ToString)
        Else
            EventLog.WriteEntry("Report Run Event Runner", "Batch Event Processor 9 is an Unexpected Process state? ", EventLogEntryType.Error)

        End If

    End Sub

    ''' <summary>
    ''' Slot 10 uses _process10, myProcess_10_InUse and strProcess10, and _process10 must be set
    ''' before this is called.
    ''' </summary>
    Private Sub CheckProcess10()
        If _process10.HasExited Then
            If _process10.ExitCode = 0 Then
                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 10 has completed normally " & _process10.ExitCode, EventLogEntryType.Warning)
            Else

                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 10 exited with error " & _process10.ExitCode, EventLogEntryType.Warning)
            End If
            jnSendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 10", "")
            If _process10 Is Nothing = False Then

                _process10.Close()
            End If
            myProcess_10_InUse = False
            strProcess10 = ""
            intMaxBatchProcesses = intMaxBatchProcesses + 1
        ElseIf _process10.Responding Then
            jnSendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 10", _process10.ProcessName & " Id: " & _process10.Id.ToString)
        Else
            ' Nothing is closed or reset here, so myProcess_10_InUse stays set and
            ' intMaxBatchProcesses is unchanged.
            EventLog.WriteEntry("Report Run Event Runner", "Batch Event Processor 10 is an Unexpected Process state? ", EventLogEntryType.Error)

        End If

    End Sub

End Class
