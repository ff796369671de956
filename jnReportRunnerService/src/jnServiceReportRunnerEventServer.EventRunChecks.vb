' Supervises child processes that the service launches as separate runs of one executable, each
' run taking its own command-line argument. Each check routine handles one process field and its
' matching in-use flag, and reports one of three states: not started (the field is Nothing), still
' running, or exited. On exit it writes the exit code to the Windows event log and adds an entry
' to the XML log file. It then closes the process handle and clears the in-use flag.
' CheckToRunRPTRules shares the same kind of state for the RPT process: its flag is set just
' before launch, so a later call checks the process instead of starting a second copy.
Imports System.ServiceProcess
Imports System.Timers
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Permissions
Imports Microsoft.Win32

Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase

    'check for errors and check that the auto print event process is running
    Private Sub jnCheckProcess_AutoPrintEvents()
        ' A Nothing field means this process was never started, so there is no handle to query and
        ' the not-started message is logged instead.
        If IsNothing(myProcess_AutoPrintEvents) = False Then
            ' HasExited is read before ExitCode, because ExitCode can only be read once the
            ' process has ended.
            If myProcess_AutoPrintEvents.HasExited = True Then
                ' Exit code 0 is logged as a Warning with the nice-exit text plus "0". Exit code 3
                ' is logged as an Error with the error text plus "3". The process has stopped in
                ' both cases, so neither is logged as Information.
                If myProcess_AutoPrintEvents.ExitCode = 0 Then
                    WriteToWindowsEventLog(msgHeader,
                                           msgHdr_process_exited_nice _
                                               & myProcess_AutoPrintEvents.ExitCode.ToString,
                                           EventLogEntryType.Warning)
                Else
                    WriteToWindowsEventLog(msgHeader,
                                           msgHdr_process_exited_error _
                                               & myProcess_AutoPrintEvents.ExitCode.ToString,
                                           EventLogEntryType.Error)
                End If
                ' The log name is the running assembly's name plus the postfix.
                ' GetFileNameWithoutExtension drops everything from the last dot, so an assembly
                ' named "A.B" yields "A". The last four fields are passed as empty strings.
                WriteToJNLogfile(Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name) _
                                 & jnXMLLogFileNamePostfix,
                                 jnLogFilePath, jnLogFileName,
                                 ReportGUID:=ReportGUID_ThisExecutable,
                                 ReportUNC:="", ThisShouldBeTheXMLStartAndEndTag _
                                 , msgHdr_process_exited_log_message _
                                 , "Automatic Print Handler", "Event" _
                                 , "Printer", "",
                                 "",
                                 "",
                                 "")
                ' Close releases the service's hold on the exited process. The field still holds
                ' the closed Process object afterwards; it is not set to Nothing.
                If myProcess_AutoPrintEvents IsNot Nothing Then
                    myProcess_AutoPrintEvents.Close()
                End If
                ' Clearing the flag happens only on the exited path, so a process that is still
                ' running keeps its flag set.
                myProcess_AutoPrintEvents_InUse = False
            Else
                ' The process is still running. Only the in-use message is logged, with no entry
                ' type passed, and the process and flag are left untouched.
                WriteToWindowsEventLog(msgHeader,
                                       msgHdr_process_is_in_use)
            End If
        Else
            WriteToWindowsEventLog(msgHeader,
                                   msgHdr_process_has_not_started _
                                          )
        End If
    End Sub

    'check for errors and check that the mail event process is running
    Private Sub jnCheckProcess_MailEvents()
        ' Same three-way check as the auto print routine, applied to the mail process field and
        ' its flag.
        If IsNothing(myProcess_MailEvents) = False Then
            If myProcess_MailEvents.HasExited = True Then
                If myProcess_MailEvents.ExitCode = 0 Then
                    WriteToWindowsEventLog(msgHeader,
                                           msgHdr_process_exited_nice _
                                               & myProcess_MailEvents.ExitCode.ToString,
                                           EventLogEntryType.Warning)
                Else
                    WriteToWindowsEventLog(msgHeader,
                                           msgHdr_process_exited_error _
                                               & myProcess_MailEvents.ExitCode.ToString,
                                           EventLogEntryType.Error)
                End If
                ' The XML entry differs from the auto print one only in its handler and target
                ' labels, "E-Mail Handler" and "Mail".
                WriteToJNLogfile(Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name) _
                                 & jnXMLLogFileNamePostfix,
                                 jnLogFilePath, jnLogFileName,
                                 ReportGUID:=ReportGUID_ThisExecutable,
                                 ReportUNC:="", ThisShouldBeTheXMLStartAndEndTag _
                                 , msgHdr_process_exited_log_message _
                                 , "E-Mail Handler", "Event" _
                                 , "Mail", "",
                                 "",
                                 "",
                                 "")
                If myProcess_MailEvents IsNot Nothing Then
                    myProcess_MailEvents.Close()
                End If
                ' Resets the mail flag once the exited process has been logged and closed.
                myProcess_MailEvents_InUse = False
            Else
                WriteToWindowsEventLog(msgHeader,
                                       msgHdr_process_is_in_use)
            End If
        Else
            WriteToWindowsEventLog(msgHeader,
                                   msgHdr_process_has_not_started _
                                          )
        End If
    End Sub

    'check for errors and check that the file event process is running
    Private Sub jnCheckProcess_FileEvents()
        ' Same check applied to the file event process. The branches and the log messages match
        ' the other routines.
        If IsNothing(myProcess_FileEvents) = False Then
            If myProcess_FileEvents.HasExited = True Then
                If myProcess_FileEvents.ExitCode = 0 Then
                    WriteToWindowsEventLog(msgHeader,
                                           msgHdr_process_exited_nice _
                                               & myProcess_FileEvents.ExitCode.ToString,
                                           EventLogEntryType.Warning)
                Else
                    WriteToWindowsEventLog(msgHeader,
                                           msgHdr_process_exited_error _
                                               & myProcess_FileEvents.ExitCode.ToString,
                                           EventLogEntryType.Error)
                End If
                ' The labels "File Handler" and "File System" identify this process in the XML
                ' log.
                WriteToJNLogfile(Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name) _
                                 & jnXMLLogFileNamePostfix,
                                 jnLogFilePath, jnLogFileName,
                                 ReportGUID:=ReportGUID_ThisExecutable,
                                 ReportUNC:="", ThisShouldBeTheXMLStartAndEndTag _
                                 , msgHdr_process_exited_log_message _
                                 , "File Handler", "Event" _
                                 , "File System", "",
                                 "",
                                 "",
                                 "")
                If myProcess_FileEvents IsNot Nothing Then
                    myProcess_FileEvents.Close()
                End If
                ' The file flag is cleared only after logging and Close have run.
                myProcess_FileEvents_InUse = False
            Else
                WriteToWindowsEventLog(msgHeader,
                                       msgHdr_process_is_in_use)
            End If
        Else
            WriteToWindowsEventLog(msgHeader,
                                   msgHdr_process_has_not_started _
                                          )
        End If
    End Sub

    'check for errors and check that the sql event process is running
    Private Sub jnCheckProcess_SQLEvents()
        ' Same check applied to the SQL event process. A Nothing field again means it was never
        ' started.
        If IsNothing(myProcess_SQLEvents) = False Then
            If myProcess_SQLEvents.HasExited = True Then
                If myProcess_SQLEvents.ExitCode = 0 Then
                    WriteToWindowsEventLog(msgHeader,
                                           msgHdr_process_exited_nice _
                                               & myProcess_SQLEvents.ExitCode.ToString,
                                           EventLogEntryType.Warning)
                Else
                    WriteToWindowsEventLog(msgHeader,
                                           msgHdr_process_exited_error _
                                               & myProcess_SQLEvents.ExitCode.ToString,
                                           EventLogEntryType.Error)
                End If
                ' The XML entry is tagged "SQL Handler" with target "Database Context"; all other
                ' arguments match the sibling routines.
                WriteToJNLogfile(Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name) _
                                 & jnXMLLogFileNamePostfix,
                                 jnLogFilePath, jnLogFileName,
                                 ReportGUID:=ReportGUID_ThisExecutable,
                                 ReportUNC:="", ThisShouldBeTheXMLStartAndEndTag _
                                 , msgHdr_process_exited_log_message _
                                 , "SQL Handler", "Event" _
                                 , "Database Context", "",
                                 "",
                                 "",
                                 "")
                If myProcess_SQLEvents IsNot Nothing Then
                    myProcess_SQLEvents.Close()
                End If
                ' Resets the SQL flag so its slot reads as free.
                myProcess_SQLEvents_InUse = False
            Else
                WriteToWindowsEventLog(msgHeader,
                                       msgHdr_process_is_in_use)
            End If
        Else
            WriteToWindowsEventLog(msgHeader,
                                   msgHdr_process_has_not_started _
                                          )
        End If
    End Sub
    ' Look for RPT to Run Rules
    Private Sub CheckToRunRPTRules()
        ' While the service is paused or stopped, nothing is checked or launched, and the flag is
        ' left as it is.
        If Not bServiceIsPausedOrStopped Then

            ' A set flag means an RPT run was already started. The routine checks that run
            ' instead, then exits, so two RPT runs never overlap from this path.
            If myProcess_RPTEvents_InUse Then
                jnCheckProcess_RPTEvents()
                Exit Sub
            End If

            ' The flag is set before the event log write and the launch. A later call therefore
            ' goes to the check branch even if this one is still in progress.
            myProcess_RPTEvents_InUse = True
            WriteToWindowsEventLog(msgHeader,
                                   msg_run_rpt_rules_starting,
                                   EventLogEntryType.Information)
            ' Starts this same service executable with the RPT argument, and keeps the returned
            ' Process object for later checks.
            myProcess_RPTEvents = System.Diagnostics.Process.Start(strExecutablePathAndFileName, jnCommandLineArgument_RPT)

        End If
    End Sub
End Class
