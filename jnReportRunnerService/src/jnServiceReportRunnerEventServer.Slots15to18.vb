' Polls four batch-job slots, numbered 15 to 18. Each slot keeps a started external process in its
' own field, along with an in-use flag and a name string. When a process has finished, its exit
' code goes to the Windows event log and to BatchProcessLog.txt beside the executable, the slot is
' cleared, and the shared intMaxBatchProcesses counter goes up by one. A process that is still
' running only gets a progress line in the text file, and an empty slot is reported through
' CallForBatchLogging. Apart from that file and counter, each method touches only its own slot's
' fields.
Imports System.ServiceProcess
Imports System.Timers
Imports System.Security.Cryptography
Imports System.Net.Sockets
Imports System.Net.Mail


Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase


#Region "Process Check for Batch"
    ''' <summary>
    ''' Handles the slot whose job is named by My.Settings.jnPacificTimePath, and its outcome
    ''' depends on _process15. When the field is Nothing, only a NOT Running message is logged. When
    ''' the process has exited, it is reported and the slot is freed. When it is still running, a
    ''' progress line is appended to the text file.
    ''' </summary>
    Private Sub CheckProcess15()
        Dim intRc As Integer
        Dim strBatchLine As String

        Dim strBatchProcessorLogFileName As String
        Dim strBatchProcessorLogLine As String


        ' The Nothing test must come first, because reading HasExited through a Nothing reference
        ' would throw a NullReferenceException.
        If IsNothing(_process15) = False Then
            ' HasExited asks the operating system for the live state of the process, so the answer
            ' can change from one poll to the next.
            If _process15.HasExited = True Then
                ''process has died/exited; log event
                If _process15.ExitCode = 0 Then
                    ' Only an exit code of exactly 0 counts as success and is logged as
                    ' Information with IDs 376 and 377. Any other code, negative ones included,
                    ' takes the Error branch.
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process in Question:" & My.Settings.jnPacificTimePath, EventLogEntryType.Information, 376)
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process has exited with an exit code of: " & _process15.ExitCode, EventLogEntryType.Information, 377)
                Else
                    ' On failure the same two messages are written as Error entries with IDs 400
                    ' and 401, so a failed run can be filtered by entry type.
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process in Question:" & My.Settings.jnPacificTimePath, EventLogEntryType.Error, 400)
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process has exited with an exit code of: " & _process15.ExitCode, EventLogEntryType.Error, 401)
                End If

                ' The text log lives in the application's own directory, and it is appended to
                ' rather than replaced, so it grows across service runs.
                strBatchProcessorLogFileName = My.Application.Info.DirectoryPath & "\" & "BatchProcessLog.txt"
                ' The stamp is day-month-year with no zero padding, so day 5 of month 3 gives
                ' "5-3-" followed by the year. The time part follows the current culture's long
                ' time format.
                strBatchProcessorLogLine = Day(Date.Now) & "-" & Month(Date.Now) & "-" & Year(Date.Now) &
                    " " & Date.Now.ToLongTimeString() & " - " & "jnServiceReportRunnerEventServer.jnCheckProcess_15" &
                    " - " & "jnReportRunnerEventLog" & " - " & My.Settings.jnPacificTimePath &
                    "Process has exited with an exit code of: " & _process15.ExitCode

                ' Passing True as the append argument adds one line per call and creates the file
                ' if it does not exist yet.
                My.Computer.FileSystem.WriteAllText(strBatchProcessorLogFileName,
                                                    strBatchProcessorLogLine & vbCrLf,
                                                    True)

                ' Close comes after every read of ExitCode, because the Process object no longer
                ' gives its exit code once Close has released it.
                Call _process15.Close()
                ' With the field set to Nothing, the next poll takes the NOT Running branch, so
                ' this exit is never reported or counted twice.
                _process15 = Nothing
                ' Resetting the in-use flag to 0 and clearing the name string mark slot 15 as free
                ' again.
                myProcess_15_InUse = 0
                strProcess15 = ""

                ' The shared counter goes up by exactly one for each finished process cleared
                ' here, whether it succeeded or failed.
                intMaxBatchProcesses += 1


            ElseIf _process15.HasExited = False Then

                ' A process that is still running gets no event log entry and keeps its slot. Only
                ' this progress line is written, and it is written again on every poll until the
                ' process exits.
                strBatchProcessorLogFileName = My.Application.Info.DirectoryPath & "\" & "BatchProcessLog.txt"
                strBatchProcessorLogLine = Day(Date.Now) & "-" & Month(Date.Now) & "-" & Year(Date.Now) &
                    " " & Date.Now.ToLongTimeString() & " - " & "jnServiceReportRunnerEventServer.jnCheckProcess_15" &
                    " - " & "jnReportRunnerEventLog" & " - " & My.Settings.jnPacificTimePath &
                    "Process is still in progress..."

                ' This uses the same append-mode write as the exit branch, so progress and exit
                ' lines for all four slots are interleaved in one file.
                My.Computer.FileSystem.WriteAllText(strBatchProcessorLogFileName,
                                                    strBatchProcessorLogLine & vbCrLf,
                                                    True)

            Else
                strBatchLine = Chr(34) & My.Settings.jnValSystemName & Chr(34)
                strBatchLine = strBatchLine & " " & My.Settings.jnUserName
                strBatchLine = strBatchLine & " " & "********"

                strBatchLine = strBatchLine & " " & My.Settings.jnPacificOnDemand & My.Settings.jnPacificTimePath
                intRc = _process15.Id
                CallForBatchLogging("jnCheckProcess_15", strBatchLine, EventLogEntryType.Information, 1684)

                ''process is still running. 
            End If
        Else
            ' An empty slot is reported only through CallForBatchLogging with ID 1686, not through
            ' EventLog.WriteEntry.
            CallForBatchLogging("jnCheckProcess_15", "Process is NOT Running.", EventLogEntryType.Information, 1686)

        End If

    End Sub

    ''' <summary>
    ''' Same steps as CheckProcess15 for the Mountain job, with event IDs 384/385 on success
    ''' and 410/411 on failure.
    ''' </summary>
    Private Sub CheckProcess16()
        Dim intRc As Integer
        Dim strBatchLine As String

        Dim strBatchProcessorLogFileName As String
        Dim strBatchProcessorLogLine As String

        ' Slot 16 reads its job path from My.Settings.jnMountainTimePath, and that path appears in
        ' both the event log entries and the text lines.
        If IsNothing(_process16) = False Then
            If _process16.HasExited = True Then
                ''process has died/exited; log event
                If _process16.ExitCode = 0 Then
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process in Question:" & My.Settings.jnMountainTimePath, EventLogEntryType.Information, 384)
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process has exited with an exit code of: " & _process16.ExitCode, EventLogEntryType.Information, 385)
                Else
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process in Question:" & My.Settings.jnMountainTimePath, EventLogEntryType.Error, 410)
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process has exited with an exit code of: " & _process16.ExitCode, EventLogEntryType.Error, 411)
                End If

                strBatchProcessorLogFileName = My.Application.Info.DirectoryPath & "\" & "BatchProcessLog.txt"
                strBatchProcessorLogLine = Day(Date.Now) & "-" & Month(Date.Now) & "-" & Year(Date.Now) &
                    " " & Date.Now.ToLongTimeString() & " - " & "jnServiceReportRunnerEventServer.jnCheckProcess_16" &
                    " - " & "jnReportRunnerEventLog" & " - " & My.Settings.jnMountainTimePath &
                    "Process has exited with an exit code of: " & _process16.ExitCode

                My.Computer.FileSystem.WriteAllText(strBatchProcessorLogFileName,
                                                    strBatchProcessorLogLine & vbCrLf,
                                                    True)

                ' The order here again matters, because the exit code has already been read into
                ' the log line before Close releases _process16.
                Call _process16.Close()
                _process16 = Nothing
                myProcess_16_InUse = 0
                strProcess16 = ""
                ' Freeing slot 16 raises the same counter that the other three slots raise, so
                ' capacity comes back no matter which slot finished.
                intMaxBatchProcesses += 1

            ElseIf _process16.HasExited = False Then

                ' This line is written again on every poll while the Mountain job runs, so a long
                ' run leaves many lines in the file.
                strBatchProcessorLogFileName = My.Application.Info.DirectoryPath & "\" & "BatchProcessLog.txt"
                strBatchProcessorLogLine = Day(Date.Now) & "-" & Month(Date.Now) & "-" & Year(Date.Now) &
                    " " & Date.Now.ToLongTimeString() & " - " & "jnServiceReportRunnerEventServer.jnCheckProcess_16" &
                    " - " & "jnReportRunnerEventLog" & " - " & My.Settings.jnMountainTimePath &
                    "Process is still in progress..."

                My.Computer.FileSystem.WriteAllText(strBatchProcessorLogFileName,
                                                    strBatchProcessorLogLine & vbCrLf,
                                                    True)
            Else
                strBatchLine = Chr(34) & My.Settings.jnValSystemName & Chr(34)
                strBatchLine = strBatchLine & " " & My.Settings.jnUserName
                strBatchLine = strBatchLine & " " & "********"

                strBatchLine = strBatchLine & " " & My.Settings.jnMountainOnDemand & My.Settings.jnMountainTimePath
                intRc = _process16.Id
                CallForBatchLogging("jnCheckProcess_16", strBatchLine, EventLogEntryType.Information, 1691)

                ''process is still running. 
            End If
        Else
            ' ID 1704 marks an empty slot 16 in the batch log.
            CallForBatchLogging("jnCheckProcess_16", "Process is NOT Running.", EventLogEntryType.Information, 1704)

        End If
    End Sub

    ''' <summary>
    ''' Same steps as CheckProcess15 for the Central job, with event IDs 392/393 on success
    ''' and 420/421 on failure.
    ''' </summary>
    Private Sub CheckProcess17()
        Dim intRc As Integer
        Dim strBatchLine As String

        Dim strBatchProcessorLogFileName As String
        Dim strBatchProcessorLogLine As String

        ' Slot 17 uses My.Settings.jnCentralTimePath for its messages.
        If IsNothing(_process17) = False Then
            If _process17.HasExited = True Then
                ''process has died/exited; log event
                If _process17.ExitCode = 0 Then

                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process in Question:" & My.Settings.jnCentralTimePath, EventLogEntryType.Information, 392)
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process has exited with an exit code of: " & _process17.ExitCode, EventLogEntryType.Information, 393)
                Else
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process in Question:" & My.Settings.jnCentralTimePath, EventLogEntryType.Error, 420)
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process has exited with an exit code of: " & _process17.ExitCode, EventLogEntryType.Error, 421)
                End If

                strBatchProcessorLogFileName = My.Application.Info.DirectoryPath & "\" & "BatchProcessLog.txt"
                strBatchProcessorLogLine = Day(Date.Now) & "-" & Month(Date.Now) & "-" & Year(Date.Now) &
                    " " & Date.Now.ToLongTimeString() & " - " & "jnServiceReportRunnerEventServer.jnCheckProcess_17" &
                    " - " & "jnReportRunnerEventLog" & " - " & My.Settings.jnCentralTimePath &
                    "Process has exited with an exit code of: " & _process17.ExitCode

                ' The method name written into this line is jnCheckProcess_17, which lets the
                ' lines in the shared file be told apart by slot.
                My.Computer.FileSystem.WriteAllText(strBatchProcessorLogFileName,
                                                    strBatchProcessorLogLine & vbCrLf,
                                                    True)

                Call _process17.Close()
                _process17 = Nothing
                myProcess_17_InUse = 0
                strProcess17 = ""
                ' The counter is raised only after the field, flag and name have been cleared, so
                ' the slot is already free when the count shows it.
                intMaxBatchProcesses += 1

            ElseIf _process17.HasExited = False Then

                strBatchProcessorLogFileName = My.Application.Info.DirectoryPath & "\" & "BatchProcessLog.txt"
                strBatchProcessorLogLine = Day(Date.Now) & "-" & Month(Date.Now) & "-" & Year(Date.Now) &
                    " " & Date.Now.ToLongTimeString() & " - " & "jnServiceReportRunnerEventServer.jnCheckProcess_17" &
                    " - " & "jnReportRunnerEventLog" & " - " & My.Settings.jnCentralTimePath &
                    "Process is still in progress..."

                My.Computer.FileSystem.WriteAllText(strBatchProcessorLogFileName,
                                                    strBatchProcessorLogLine & vbCrLf,
                                                    True)
            Else
                strBatchLine = Chr(34) & My.Settings.jnValSystemName & Chr(34)
                strBatchLine = strBatchLine & " " & My.Settings.jnUserName
                strBatchLine = strBatchLine & " " & "********"

                strBatchLine = strBatchLine & " " & My.Settings.jnCentralOnDemand & My.Settings.jnCentralTimePath
                intRc = _process17.Id
                CallForBatchLogging("jnCheckProcess_17", strBatchLine, EventLogEntryType.Information, 1711)

                ''process is still running. 
            End If
        Else
            ' ID 1724 marks an empty slot 17.
            CallForBatchLogging("jnCheckProcess_17", "Process is NOT Running.", EventLogEntryType.Information, 1724)

        End If
    End Sub

    ''' <summary>
    ''' Same steps as CheckProcess15 for the Eastern job, with event IDs 400/401 on success
    ''' and 430/431 on failure.
    ''' </summary>
    Private Sub CheckProcess18()
        Dim intRc As Integer
        Dim strBatchLine As String
        Dim strBatchProcessorLogFileName As String
        Dim strBatchProcessorLogLine As String

        ' Slot 18 uses My.Settings.jnEasternTimePath. Its success IDs 400 and 401 are Information
        ' entries, while the same numbers from slot 15 are Error entries, so the entry type is
        ' what separates them.
        If IsNothing(_process18) = False Then
            If _process18.HasExited = True Then
                ''process has died/exited; log event
                If _process18.ExitCode = 0 Then

                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process in Question:" & My.Settings.jnEasternTimePath, EventLogEntryType.Information, 400)
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process has exited with an exit code of: " & _process18.ExitCode, EventLogEntryType.Information, 401)
                Else
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process in Question:" & My.Settings.jnEasternTimePath, EventLogEntryType.Error, 430)
                    EventLog.WriteEntry("jnReportRunnerEventLog", "Process has exited with an exit code of: " & _process18.ExitCode, EventLogEntryType.Error, 431)
                End If

                strBatchProcessorLogFileName = My.Application.Info.DirectoryPath & "\" & "BatchProcessLog.txt"
                strBatchProcessorLogLine = Day(Date.Now) & "-" & Month(Date.Now) & "-" & Year(Date.Now) &
                    " " & Date.Now.ToLongTimeString() & " - " & "jnServiceReportRunnerEventServer.jnCheckProcess_18" &
                    " - " & "jnReportRunnerEventLog" & " - " & My.Settings.jnEasternTimePath &
                    "Process has exited with an exit code of: " & _process18.ExitCode

                My.Computer.FileSystem.WriteAllText(strBatchProcessorLogFileName,
                                                    strBatchProcessorLogLine & vbCrLf,
                                                    True)

                ' Close is called after the exit code has been logged in both places, for the same
                ' reason as in the other slots.
                Call _process18.Close()
                _process18 = Nothing
                myProcess_18_InUse = 0
                strProcess18 = ""

                ' This is the fourth and last place where a finished process returns one unit to
                ' intMaxBatchProcesses.
                intMaxBatchProcesses += 1

            ElseIf _process18.HasExited = False Then
                strBatchProcessorLogFileName = My.Application.Info.DirectoryPath & "\" & "BatchProcessLog.txt"
                strBatchProcessorLogLine = Day(Date.Now) & "-" & Month(Date.Now) & "-" & Year(Date.Now) &
                    " " & Date.Now.ToLongTimeString() & " - " & "jnServiceReportRunnerEventServer.jnCheckProcess_18" &
                    " - " & "jnReportRunnerEventLog" & " - " & My.Settings.jnEasternTimePath &
                    "Process is still in progress..."

                ' The progress line for the Eastern job goes to the same append-mode file as the
                ' other slots.
                My.Computer.FileSystem.WriteAllText(strBatchProcessorLogFileName,
                                                    strBatchProcessorLogLine & vbCrLf,
                                                    True)
            Else
                strBatchLine = Chr(34) & My.Settings.jnValSystemName & Chr(34)
                strBatchLine = strBatchLine & " " & My.Settings.jnUserName
                strBatchLine = strBatchLine & " " & "********"

                strBatchLine = strBatchLine & " " & My.Settings.jnEasternOnDemand & My.Settings.jnEasternTimePath
                intRc = _process18.Id
                CallForBatchLogging("jnCheckProcess_18", strBatchLine, EventLogEntryType.Information, 1731)

                ''process is still running. 
            End If
        Else
            ' ID 1744 marks an empty slot 18, which completes the set 1686, 1704, 1724 and 1744
            ' for idle slots 15 to 18.
            CallForBatchLogging("jnCheckProcess_18", "Process is NOT Running.", EventLogEntryType.Information, 1744)

        End If
    End Sub

#End Region

End Class
