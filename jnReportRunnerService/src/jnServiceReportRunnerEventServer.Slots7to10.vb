Partial Public Class jnServiceReportRunnerEventServer

    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' Polls worker slot 7. Process7 must be set before this is called, since HasExited is read
    ''' before any null check. CheckProcess8 to CheckProcess10 follow the same steps for their
    ''' slots.
    ''' </summary>
    Private Sub CheckProcess7()


        If Process7.HasExited Then
            ' ExitCode can only be read once HasExited is True, so it is read inside this branch.
            If Process7.ExitCode = 0 Then
                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 7 has completed normally " & Process7.ExitCode, EventLogEntryType.Warning)
            Else

                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 7 exited with error " & Process7.ExitCode, EventLogEntryType.Warning)
            End If

            SendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 7", "")

            If Process7 Is Nothing = False Then
                ' Close comes after the logging because ExitCode cannot be read once the handle is
                ' released. After Close, HasExited throws, so this routine must not run again for
                ' slot 7 until a new process is assigned.
                Process7.Close()
            End If
            myProcess_7_InUse = False
            strProcess7 = ""
            ' Adds one free slot back for each process found exited. Running this branch twice for
            ' the same process would count the slot twice.
            intMaxBatchProcesses = intMaxBatchProcesses + 1
        ElseIf Process7.Responding Then
            SendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 7", Process7.ProcessName & " Id: " & Process7.Id.ToString)
        Else
            ' Reached only when a windowed worker is still running but not responding.
            EventLog.WriteEntry("Report Run Event Runner", "Batch Event Processor 7 is an Unexpected Process state? ", EventLogEntryType.Error)

        End If


    End Sub

    Private Sub CheckProcess8()

        If Process8.HasExited Then
            If Process8.ExitCode = 0 Then
                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 8 has completed normally " & Process8.ExitCode, EventLogEntryType.Warning)
            Else

                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 8 exited with error " & Process8.ExitCode, EventLogEntryType.Warning)
            End If
            SendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 8", "")
            If Process8 Is Nothing = False Then

                Process8.Close()
            End If
            myProcess_8_InUse = False
            strProcess8 = ""
            intMaxBatchProcesses = intMaxBatchProcesses + 1
        ElseIf Process8.Responding Then
            SendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 8", Process8.ProcessName & " Id: " & Process8.Id.ToString)
        Else
            EventLog.WriteEntry("Report Run Event Runner", "Batch Event Processor 8 is an Unexpected Process state? ", EventLogEntryType.Error)

        End If

    End Sub

    Private Sub CheckProcess9()
        If Process9.HasExited Then
            If Process9.ExitCode = 0 Then
                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 9 has completed normally " & Process9.ExitCode, EventLogEntryType.Warning)
            Else

                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 9 exited with error " & Process9.ExitCode, EventLogEntryType.Warning)
            End If
            SendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 9", "")
            If Process9 Is Nothing = False Then

                Process9.Close()
            End If
            myProcess_9_InUse = False
            strProcess9 = ""
            intMaxBatchProcesses = intMaxBatchProcesses + 1
        ElseIf Process9.Responding Then
            SendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 9", Process9.ProcessName & " Id: " & Process9.Id.ToString)
        Else
            EventLog.WriteEntry("Report Run Event Runner", "Batch Event Processor 9 is an Unexpected Process state? ", EventLogEntryType.Error)

        End If

    End Sub

    Private Sub CheckProcess10()
        If Process10.HasExited Then
            If Process10.ExitCode = 0 Then
                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 10 has completed normally " & Process10.ExitCode, EventLogEntryType.Warning)
            Else

                EventLog.WriteEntry("Report Run Event Runner", "Runner Command 10 exited with error " & Process10.ExitCode, EventLogEntryType.Warning)
            End If
            SendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 10", "")
            If Process10 Is Nothing = False Then

                Process10.Close()
            End If
            myProcess_10_InUse = False
            strProcess10 = ""
            intMaxBatchProcesses = intMaxBatchProcesses + 1
        ElseIf Process10.Responding Then
            SendNotification(My.Computer.Name & "  Report Run Event Runner", "Batch Event Processor status", "Batch Event Processor 10", Process10.ProcessName & " Id: " & Process10.Id.ToString)
        Else
            EventLog.WriteEntry("Report Run Event Runner", "Batch Event Processor 10 is an Unexpected Process state? ", EventLogEntryType.Error)

        End If

    End Sub

End Class
