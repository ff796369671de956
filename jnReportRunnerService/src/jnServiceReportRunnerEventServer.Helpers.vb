Imports System.Net.Mail

Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase

#Region " Names, settings keys and messages "

    ' One event-log source, under the names its callers use.
    Friend Const MY_SERVICE_NAME As String = strEventLogSource
    Friend Const EN_SERVICE_NAME_EVENT_LOG_TEXT As String = strEventLogSource
    Friend Const APPLICATION_NAME As String = strEventLogSource
    Friend Const gc_strModuleName As String = strEventLogSource
    ''' <summary>
    ''' The process checks pass msgHeader as the source to WriteToWindowsEventLog, and the event
    ''' methods pass EN_SERVICE_NAME_EVENT_LOG_TEXT to EventLog.WriteEntry, so both kinds of entry
    ''' land under the same event-log source.
    ''' </summary>
    Friend Const msgHeader As String = strEventLogSource
    ' The name the controller's ServiceController uses for this service.
    Friend Const SERVICE_NAME_REPORTRUNNER_FILE_SQL_DELIVERY_EVENTS As String = strEventLogSource

    ' Section and keys of ReportRunnerServer.ini.
    Friend Const Registry_Report_Runner_Server_Key_Name As String = "ReportRunnerServer"
    Friend Const Registry_Report_Runner_Server_Batch_Watch_Folder As String = "BatchWatchFolder"
    Friend Const Registry_Report_Runner_Server_Service_Hours_Between As String = "ServiceHoursBetween"
    ''' <summary>
    ''' jnRefreshBatchProcessLimit reads this key from the ReportRunnerServer section and passes the
    ''' text straight to CInt, so the setting is expected to hold a whole number.
    ''' </summary>
    Friend Const Registry_Report_Runner_Server_Max_Batch_Processes As String = "MaxBatchProcesses"
    Friend Const Registry_Report_Runner_Server_File_Path As String = "ReportRunnerFileName"
    Friend Const Registry_Report_Runner_Server_Minutes_Mail_Check As String = "MinutesMailCheck"
    Friend Const Registry_Report_Runner_Server_Minutes_File_SQL_Check As String = "MinutesFileSQLCheck"

    ' Hours between cycles scale to milliseconds.
    Friend Const DEFAULT_INTERVAL_SERVICE_BASE_TIMER_MILLISECONDS_HRS As Double = 3600000
    ''' <summary>
    ''' This is 60 seconds times 1000 milliseconds; the hours constant above is 60 times this value.
    ''' </summary>
    Friend Const MILLISECONDS_PER_MINUTE As Double = 60000
    ''' <summary>
    ''' CheckToRunFileAndSQLRules halves intervals of this size or more. A setting of 30 waits 15
    ''' minutes, while a setting of 8 waits the full 8.
    ''' </summary>
    Friend Const DEFAULT_DELAY_SERVICE_CALL_TO_PROCESS_IMPORT_EXPORT_FILES_MINUTES As Integer = 10
    ''' <summary>
    ''' This is the divisor for that halving. Integer / Integer in VB gives a Double, so a setting
    ''' of 15 waits 7.5 minutes.
    ''' </summary>
    Friend Const HALF_OF_THE_INT_VALUE As Integer = 2
    ''' <summary>
    ''' OnShutdownService waits this many milliseconds after CloseMainWindow, so each running
    ''' process can add up to one second to shutdown.
    ''' </summary>
    Friend Const THREAD_SLEEP_DURATION_DEFAULT As Integer = 1000
    Friend Const intcIncrementByOne As Integer = 1

    ' The Report Runner's command-line arguments for its delivery runs.
    Friend Const jnCommandLineArgument_RPT As String = "/RPT"
    Friend Const ARGUMENT_PROCESS_COMMANDS_FOR_AUTO_PRINT_EVENTS As String = "/AUTOPRINT"
    Friend Const ARGUMENT_PROCESS_COMMANDS_FOR_MAIL_EVENTS As String = "/MAIL"
    ''' <summary>
    ''' The file and SQL arguments are always started together, one right after the other, by
    ''' CheckToRunFileAndSQLRules.
    ''' </summary>
    Friend Const ARGUMENT_PROCESS_COMMANDS_FOR_FILESYSTEM_DELIVERY_EVENTS As String = "/FILE"
    Friend Const ARGUMENT_PROCESS_COMMANDS_FOR_SQL_DELIVERY_EVENTS As String = "/SQL"

    Friend Const EXIT_PROGRAM As String = "Exit program: "
    Friend Const APPLICATION_TERMINATED As String = "the service is paused or stopped."
    Friend Const EXECUTABLE_NAME As String = "Report Runner"
    Friend Const EXECUTING_PROCESS As String = "process to handle "
    Friend Const IO_END_FAIL As String = "Report Runner slot "
    Friend Const IO_EXCEPTION_DETAIL As String = " failed: "
    Friend Const msg_run_rpt_rules_starting As String = "Starting the RPT rules run."
    ''' <summary>
    ''' The exit code is appended directly after the trailing space, so exit 0 logs "...exited with
    ''' code 0".
    ''' </summary>
    Friend Const msgHdr_process_exited_nice As String = "The delivery run exited with code "
    Friend Const msgHdr_process_exited_error As String = "The delivery run exited with error code "
    ''' <summary>
    ''' This text goes into the Message attribute of the XML entry the process checks write on exit.
    ''' </summary>
    Friend Const msgHdr_process_exited_log_message As String = "Delivery run exited"
    Friend Const msgHdr_process_is_in_use As String = "The delivery run is in progress."
    Friend Const msgHdr_process_has_not_started As String = "The delivery run has not started."

    Friend Const C_STR_EMPTY As String = ""
    Friend Const C_BOOL_PROCESS_IN_USE As Boolean = True
    Friend Const C_STR_LOG_INFORMATION As String = "Information"
    Friend Const C_STR_RR_PROCESS_NAME3 As String = "Report Runner 3"
    Friend Const C_STR_RR_PROCESS_NAME4 As String = "Report Runner 4"
    Friend Const C_STR_RR_PROCESS_NAME5 As String = "Report Runner 5"
    Friend Const C_STR_RR_PROCESS_NAME6 As String = "Report Runner 6"
    Friend Const C_INT_PROCESS_BATCH_LOAD_3 As Integer = 1
    Friend Const C_INT_PROCESS_BATCH_LOAD_4 As Integer = 1
    Friend Const C_INT_PROCESS_BATCH_LOAD_5 As Integer = 1
    Friend Const C_INT_PROCESS_BATCH_LOAD_6 As Integer = 1
    ''' <summary>
    ''' These codes sit above every EventIDsInformation value, whose highest is 2104, so they do not
    ''' collide with it.
    ''' </summary>
    Friend Const C_INT_HEALTHCHECK_RESPONSE As Integer = 3001
    Friend Const C_INT_HEALTHCHECK_NOTIFICATION As Integer = 3002
    Friend Const C_INT_HEALTHCHECK_PROCESS_STARTED As Integer = 3003
    Friend Const C_INT_HEALTHCHECK_RESTARTING As Integer = 3004
    Friend Const C_INT_HEALTHCHECK_WAITING As Integer = 3005
    Friend Const C_STR_VALNOVAN_EMAIL_ADDRESS As String = "reportrunner@localhost"
    Friend Const C_STR_EMAIL_LOG_FAO As String = "For the attention of the operator"
    Friend Const C_STR_EMAIL_PRIORITY_ACTIONED As String = "High"
    ''' <summary>
    ''' This has the same value as EventIDsInformation.intUnclassified.
    ''' </summary>
    Friend Const gc_intEventIDInformation As Integer = 1000

    ' The XML log of the delivery runs, beside the service.
    Friend Const jnXMLLogFileNamePostfix As String = "_Log"
    ''' <summary>
    ''' WriteToJNLogfile appends one element per line with no enclosing root, so a reader has to
    ''' take this file line by line.
    ''' </summary>
    Friend Const jnLogFileName As String = "jnReportRunnerServiceLog.xml"
    ''' <summary>
    ''' This is written into the ReportGUID attribute of every entry that the process checks log.
    ''' </summary>
    Friend Const ReportGUID_ThisExecutable As String = "5d0c6b1e-6a53-4f4e-9a52-2f7c1b0e8a11"
    ''' <summary>
    ''' It is passed as strTag, so each log entry is an element named jnLogEntry.
    ''' </summary>
    Friend Const ThisShouldBeTheXMLStartAndEndTag As String = "jnLogEntry"
    ''' <summary>
    ''' This is Shared ReadOnly rather than Const because it is only known at run time;
    ''' BaseDirectory puts the log beside the service's assembly, not in the current directory.
    ''' </summary>
    Friend Shared ReadOnly jnLogFilePath As String = AppDomain.CurrentDomain.BaseDirectory

#End Region

#Region " Slots "

    ''' <summary>
    ''' Polls every slot that is in use with its own check.
    ''' </summary>
    Private Sub jnRefreshProcessStates()
        ' The slots are checked in order 1 to 20, and a slot whose flag is clear is skipped
        ' without its process being touched.
        If myProcess_1_InUse Then CheckProcess1()
        If myProcess_2_InUse Then CheckProcess2()
        If myProcess_3_InUse Then CheckProcess3()
        If myProcess_4_InUse Then CheckProcess4()
        If myProcess_5_InUse Then CheckProcess5()
        If myProcess_6_InUse Then CheckProcess6()
        If myProcess_7_InUse Then CheckProcess7()
        If myProcess_8_InUse Then CheckProcess8()
        If myProcess_9_InUse Then CheckProcess9()
        If myProcess_10_InUse Then CheckProcess10()
        If myProcess_11_InUse Then CheckProcess11()
        If myProcess_12_InUse Then CheckProcess12()
        If myProcess_13_InUse Then CheckProcess13()
        If myProcess_14_InUse Then CheckProcess14()
        If myProcess_15_InUse Then CheckProcess15()
        If myProcess_16_InUse Then CheckProcess16()
        If myProcess_17_InUse Then CheckProcess17()
        If myProcess_18_InUse Then CheckProcess18()
        If myProcess_19_InUse Then CheckProcess19()
        If myProcess_20_InUse Then CheckProcess20()
    End Sub

    ''' <summary>
    ''' Sets the free count to the configured maximum less the slots in use.
    ''' </summary>
    Private Sub jnRefreshBatchProcessLimit()
        Dim intInUse As Integer = 0
        ' The array literal copies the twenty flags on entry, so the count reflects the slots as
        ' they stand at that moment.
        For Each bInUse As Boolean In {myProcess_1_InUse, myProcess_2_InUse, myProcess_3_InUse, myProcess_4_InUse, myProcess_5_InUse,
                                       myProcess_6_InUse, myProcess_7_InUse, myProcess_8_InUse, myProcess_9_InUse, myProcess_10_InUse,
                                       myProcess_11_InUse, myProcess_12_InUse, myProcess_13_InUse, myProcess_14_InUse, myProcess_15_InUse,
                                       myProcess_16_InUse, myProcess_17_InUse, myProcess_18_InUse, myProcess_19_InUse, myProcess_20_InUse}
            If bInUse Then intInUse += 1
        Next
        ' The maximum is reread from the ini file on every call, so an edit takes effect at the
        ' next refresh. With MaxBatchProcesses=6 and 4 slots in use, the result is 2; it goes
        ' below zero if more slots are in use than the setting allows.
        intMaxBatchProcesses = CInt(GetConfigurationSettingString(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportRunnerServer.ini"), Registry_Report_Runner_Server_Key_Name, Registry_Report_Runner_Server_Max_Batch_Processes)) - intInUse
    End Sub

    ' A started process that has not exited.
    Private Function xIsProcessValid(ByVal oProcess As Process) As Boolean
        ' AndAlso short-circuits, so HasExited is read only for a process that has an Id, and
        ' Nothing returns False without throwing.
        Return bWasProcessEverRunning(oProcess) AndAlso Not oProcess.HasExited
    End Function

    ' A process object that was ever started (a new or closed one has no process to ask).
    Private Function bWasProcessEverRunning(ByVal oProcess As Process) As Boolean
        Try
            ' Reading Id on a Process with no associated process throws InvalidOperationException,
            ' which is caught below and turned into False; AndAlso keeps Nothing from ever
            ' reaching Id.
            Return oProcess IsNot Nothing AndAlso oProcess.Id <> 0
        Catch ex As InvalidOperationException
            Return False
        End Try
    End Function

    ' The report requests still waiting in the watch folder.
    Private Function iNotificationsToCheck(ByVal oProcess As Process) As Integer
        ' Only the files directly in the watch folder are counted, not its subfolders, and a
        ' missing folder makes GetFiles throw.
        Return IO.Directory.GetFiles(strInputDirectoryToWatch).Length
    End Function

    ''' <summary>
    ''' Lets go of the processes the service holds, the running report processes first: each is
    ''' asked to close and given a moment before its handle is released.
    ''' </summary>
    Private Shared Sub OnShutdownService(ByVal service As jnServiceReportRunnerEventServer)
        ' The method is Shared, so it reaches the instance's process fields through the passed
        ' service.
        With service
            ' The twenty report slots come first, then the auto print, RPT, mail, file and SQL
            ' helpers; entries that are Nothing are allowed.
            For Each oProcess As Process In {._process1, ._process2, ._process3, ._process4, ._process5,
                                             ._process6, ._process7, ._process8, ._process9, ._process10, ._process11, ._process12, ._process13,
                                             ._process14, ._process15, ._process16, ._process17, ._process18, ._process19,
                                             ._process20, .myProcess_AutoPrintEvents, .myProcess_RPTEvents, .myProcess_MailEvents,
                                             .myProcess_FileEvents, .myProcess_SQLEvents}
                ' CloseMainWindow only asks the process to close, and a process without a main
                ' window is not stopped by it. WaitForExit gives up after the timeout either way.
                If .xIsProcessValid(oProcess) Then
                    oProcess.CloseMainWindow()
                    oProcess.WaitForExit(THREAD_SLEEP_DURATION_DEFAULT)
                End If
                ' Close releases the handle whether or not the process has exited; it does not end
                ' the process.
                If oProcess IsNot Nothing Then oProcess.Close()
            Next
        End With
    End Sub

    Private ReadOnly Property GetProcessRPTEventsEXE As String
        Get
            ' The executable path and /RPT are joined by one space into a single command-line
            ' string.
            Return strExecutablePathAndFileName & " " & jnCommandLineArgument_RPT
        End Get
    End Property

#End Region

#Region " Settings, folders and logs "

    ''' <summary>
    ''' Reads key from [section] of an ini file; "" when the file, section or key is missing.
    ''' </summary>
    Friend Shared Function GetConfigurationSettingString(ByVal strIniPath As String, ByVal strSection As String, ByVal strKey As String, Optional ByVal strDescription As String = "") As String
        If Not IO.File.Exists(strIniPath) Then Return ""
        Dim strCurrentSection As String = ""
        ' The whole file is read on every call and scanned from the top. The first matching key in
        ' a matching section wins, and a section that appears again later is searched again.
        For Each strLine As String In IO.File.ReadAllLines(strIniPath)
            strLine = strLine.Trim()
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                ' The name inside the brackets is trimmed, so "[ ReportRunnerServer ]" matches,
                ' and the comparison ignores case.
                strCurrentSection = strLine.Substring(1, strLine.Length - 2).Trim()
            ElseIf strLine.Contains("=") AndAlso Not strLine.StartsWith(";") AndAlso String.Equals(strCurrentSection, strSection, StringComparison.OrdinalIgnoreCase) Then
                Dim intAt As Integer = strLine.IndexOf("="c)
                ' The line is split at the first "=", so a value may contain "=": "Path = a=b"
                ' returns "a=b". Both the key and the value are trimmed.
                If String.Equals(strLine.Substring(0, intAt).Trim(), strKey, StringComparison.OrdinalIgnoreCase) Then Return strLine.Substring(intAt + 1).Trim()
            End If
        Next
        Return ""
    End Function

    Private Function DirectoryExists(ByVal strDirectory As String) As Boolean
        Return IO.Directory.Exists(strDirectory)
    End Function

    Private ReadOnly Property Get_Current_Date As Date
        Get
            Return Date.Now
        End Get
    End Property

    ' Folders below strFolder (and its files too when bIncludeFiles) go into alFiles.
    Private Function jnFolderHasFiles(ByVal strFolder As String, ByVal alFiles As ArrayList, ByVal bIncludeFiles As Boolean) As Boolean
        ' alFiles is added to, never cleared, so the result is True if it already held entries,
        ' even for an empty folder. Subfolders are not searched.
        alFiles.AddRange(IO.Directory.GetDirectories(strFolder))
        If bIncludeFiles Then alFiles.AddRange(IO.Directory.GetFiles(strFolder))
        Return alFiles.Count > 0
    End Function

    ''' <summary>
    ''' This is Shared so that jnSendMail and other Shared callers can log without an instance.
    ''' </summary>
    Friend Shared Sub WriteToEventLog(ByVal strSource As String, ByVal strMessage As String, ByVal eType As EventLogEntryType)
        System.Diagnostics.EventLog.WriteEntry(strSource, strMessage, eType)
    End Sub

    ''' <summary>
    ''' Information is the default, so process-check messages that pass no type are informational.
    ''' </summary>
    Private Sub WriteToWindowsEventLog(ByVal strSource As String, ByVal strMessage As String, Optional ByVal eType As EventLogEntryType = EventLogEntryType.Information)
        WriteToEventLog(strSource, strMessage, eType)
    End Sub

    Private Sub EventLogger(ByVal strSource As String, ByVal strMessage As String, ByVal eType As EventLogEntryType)
        WriteToEventLog(strSource, strMessage, eType)
    End Sub

    ''' <summary>
    ''' strLevel must be the exact name of an EventLogEntryType member, such as
    ''' C_STR_LOG_INFORMATION; Enum.Parse here is case-sensitive and throws on any other text.
    ''' </summary>
    Private Sub xLogMessage(ByVal strLevel As String, ByVal strMessage As String, ByVal intEventID As Integer)
        EventLog.WriteEntry(strEventLogSource, strMessage, CType([Enum].Parse(GetType(EventLogEntryType), strLevel), EventLogEntryType), intEventID)
    End Sub

    Private Sub CallForBatchLogging(ByVal strProcedure As String, ByVal strMessage As String, ByVal eType As EventLogEntryType, ByVal intEventID As Integer)
        ' The procedure and message are joined with ": ", so "Cycle" and "done" give "Cycle:
        ' done".
        EventLog.WriteEntry(strEventLogSource, strProcedure & ": " & strMessage, eType, intEventID)
    End Sub

    ''' <summary>
    ''' Appends one XML element, named by strTag, with the given fields to strLogFilePath/strLogFileName.
    ''' </summary>
    Private Sub WriteToJNLogfile(ByVal strLogName As String, ByVal strLogFilePath As String, ByVal strLogFileName As String,
                                 ByVal ReportGUID As String, ByVal ReportUNC As String, ByVal strTag As String, ByVal strMessage As String,
                                 ByVal strHandler As String, ByVal strKind As String, ByVal strTarget As String,
                                 ByVal strDetail1 As String, ByVal strDetail2 As String, ByVal strDetail3 As String, ByVal strDetail4 As String)
        ' XAttribute escapes quotes and angle brackets in the values. Time uses the sortable "s"
        ' format, yyyy-MM-ddTHH:mm:ss, in local time with no zone.
        Dim xLine As New XElement(strTag,
                                  New XAttribute("Time", Date.Now.ToString("s")), New XAttribute("Log", strLogName),
                                  New XAttribute("ReportGUID", ReportGUID), New XAttribute("ReportUNC", ReportUNC),
                                  New XAttribute("Message", strMessage), New XAttribute("Handler", strHandler),
                                  New XAttribute("Kind", strKind), New XAttribute("Target", strTarget),
                                  New XAttribute("Detail1", strDetail1), New XAttribute("Detail2", strDetail2),
                                  New XAttribute("Detail3", strDetail3), New XAttribute("Detail4", strDetail4))
        ' AppendAllText creates the file if it is absent and opens and closes it for each entry.
        ' DisableFormatting keeps each element on a single line.
        IO.File.AppendAllText(IO.Path.Combine(strLogFilePath, strLogFileName), xLine.ToString(SaveOptions.DisableFormatting) & Environment.NewLine)
    End Sub

#End Region

#Region " Notifications "

    ''' <summary>
    ''' Sends a notification e-mail to the operator through the SMTP server in the settings. A send
    ''' that fails is written to the event log and the cycle goes on.
    ''' </summary>
    Friend Shared Sub jnSendNotification(ByVal strFrom As String, ByVal strSubject As String, ByVal strProcessor As String, ByVal strDetail As String)
        ' The subject becomes "subject: processor" and the body is strFrom, a line break, then the
        ' detail. The real sender and recipient come from the settings, so strFrom appears only in
        ' the body.
        jnSendMail(My.Settings.jnMailFrom, My.Settings.jnMailTo, strSubject & ": " & strProcessor, strFrom & vbCrLf & strDetail, MailPriority.Normal)
    End Sub

    Private Sub SendEMail(ByVal strSubject As String, ByVal strHeading As String, ByVal strBody As String, ByVal strPriority As String)
        ' strPriority must name a MailPriority member, namely Normal, Low or High;
        ' C_STR_EMAIL_PRIORITY_ACTIONED is High.
        jnSendMail(My.Settings.jnMailFrom, My.Settings.jnMailTo, strSubject, strHeading & vbCrLf & strBody, CType([Enum].Parse(GetType(MailPriority), strPriority), MailPriority))
    End Sub

    Private Sub SendEMailTest(ByVal strProcessName As String, ByVal strFromAddress As String, ByVal strToAddress As String, ByVal strSubject As String, ByVal intCount As Integer)
        ' The count follows the process name after ": ", as in "Report Runner 3: 5".
        jnSendMail(strFromAddress, strToAddress, strSubject, strProcessName & ": " & intCount, MailPriority.Low)
    End Sub

    Private Shared Sub jnSendMail(ByVal strFromAddress As String, ByVal strToAddress As String, ByVal strSubject As String, ByVal strBody As String, ByVal ePriority As MailPriority)
        Try
            ' Both the message and the client are disposed when the block ends, even if Send
            ' throws.
            Using oMessage As New MailMessage(strFromAddress, strToAddress, strSubject, strBody), oClient As New SmtpClient(My.Settings.jnSmtpHost, My.Settings.jnSmtpPort)
                oMessage.Priority = ePriority
                oClient.Send(oMessage)
            End Using
        Catch ex As Exception
            WriteToEventLog(strEventLogSource, "The notification '" & strSubject & "' could not be sent: " & ex.Message, EventLogEntryType.Warning)
        End Try
    End Sub

#End Region

End Class

Friend Module Utilities
    ' Starts the Report Runner as a process of its own and returns it.
    Friend Function ReportRunnerRunAsAnotherProcess(ByVal strExecutable As String, ByVal strArguments As String) As Process
        ' The returned Process is what the checks later read for HasExited and ExitCode, and
        ' Process.Start throws if the executable cannot be started.
        Return Process.Start(strExecutable, strArguments)
    End Function
End Module

Friend Module RPTFILES
    ''' <summary>
    ''' Both paths are the base directory, read once when the module is first used.
    ''' </summary>
    Friend ReadOnly gc_strPATH_TO_RPT_Process_19 As String = AppDomain.CurrentDomain.BaseDirectory
    Friend ReadOnly gc_strPATH_TO_RPT_Process_20 As String = AppDomain.CurrentDomain.BaseDirectory
End Module

''' <summary>
''' Each value is the process number times 100 plus 1 for Finished, 2 for Responding, 3 for
''' NotResponding and 4 for DoesNotExist; the RPT helper takes 21, after slot 20.
''' </summary>
Friend Enum EventIDsInformation
    intUnclassified = 1000
    intProcess19_Finished = 1901
    intProcess19_Responding = 1902
    intProcess19_NotResponding = 1903
    intProcess19_DoesNotExist = 1904
    intProcess20_Finished = 2001
    intProcess20_Responding = 2002
    intProcess20_NotResponding = 2003
    intProcess20_DoesNotExist = 2004
    intProcessRPTEvents_Finished = 2101
    intProcessRPTEvents_Responding = 2102
    intProcessRPTEvents_NotResponding = 2103
    intProcessRPTEvents_DoesNotExist = 2104
End Enum
