' Each timer check decides whether to start one of the report runner's event jobs as a separate
' process. For each job kind, the check first tests the job's in-use flag and its process, and
' stops when a job is still running, the service is paused or stopped, or the interval has not yet
' passed. It then records the time, sets the flag and starts the executable with that job's
' argument. Main hosts the service, and start-up errors are written to the event log.
Imports System.ServiceProcess
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Timers
Imports System.Security.Permissions

Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase

#Region " Declarations "

    'Required by the Windows Component Designer

#End Region

#Region " Event Processing "

	Private Sub CheckToRunAutoPrintRules()
		' The paused check comes before the in-use check here, so a running auto-print process is
		' not checked while the service is paused or stopped.
		If bServiceIsPausedOrStopped Then Exit Sub

		' Only one auto-print process runs at a time; until it finishes, calls just check on it.
		If myProcess_AutoPrintEvents_InUse Then
			jnCheckProcess_AutoPrintEvents()
			Exit Sub

		End If

		myProcess_AutoPrintEvents_InUse = True

		Me.EventLog.WriteEntry(EN_SERVICE_NAME_EVENT_LOG_TEXT, My.Resources.Processing_For_Auto_Print_Events, EventLogEntryType.Information)

		myProcess_AutoPrintEvents = Utilities.ReportRunnerRunAsAnotherProcess(strExecutablePathAndFileName, ARGUMENT_PROCESS_COMMANDS_FOR_AUTO_PRINT_EVENTS)

	End Sub

	Private Sub CheckToRunMailRules()
		' The in-use check comes first here, so a running mail process is still checked while the
		' service is paused.
		If myProcess_MailEvents_InUse Then
			jnCheckProcess_MailEvents()
			Exit Sub

		End If

		If bServiceIsPausedOrStopped Then Exit Sub

		' An interval of zero turns mail processing off.
		If intIntervalMinutesMail = 0 Then Exit Sub

		' The check is strict: with a 5-minute interval and a last run at 10:00, nothing starts
		' until after 10:05.
		If dtLastTimeMailChecked.AddMinutes(intIntervalMinutesMail) >= Now Then
			Exit Sub

		End If

		dtLastTimeMailChecked = Now
		myProcess_MailEvents_InUse = True

		Me.EventLog.WriteEntry(EN_SERVICE_NAME_EVENT_LOG_TEXT, My.Resources.Processing_For_Mail_Events, EventLogEntryType.Information)

		myProcess_MailEvents = Utilities.ReportRunnerRunAsAnotherProcess(strExecutablePathAndFileName, ARGUMENT_PROCESS_COMMANDS_FOR_MAIL_EVENTS)

	End Sub

	Private Sub CheckToRunFileAndSQLRules()
		If myProcess_FileEvents_InUse Then
			jnCheckProcess_FileEvents()

		End If
		If myProcess_SQLEvents_InUse Then
			jnCheckProcess_SQLEvents()

		End If

		' File and SQL jobs start and finish as a pair; if either one is still running, neither is
		' started again.
		If myProcess_FileEvents_InUse Or myProcess_SQLEvents_InUse Then Exit Sub

		If bServiceIsPausedOrStopped Then Exit Sub

		If intIntervalMinutesFilesSQL = 0 Then Exit Sub

		' At or above the threshold constant, the wait is the interval divided by
		' HALF_OF_THE_INT_VALUE instead of the full interval.
		If intIntervalMinutesFilesSQL >= DEFAULT_DELAY_SERVICE_CALL_TO_PROCESS_IMPORT_EXPORT_FILES_MINUTES Then
			If dtLastTimeFilesSQLChecked.AddMinutes(intIntervalMinutesFilesSQL / HALF_OF_THE_INT_VALUE) >= Now Then
				Exit Sub

			End If

		Else
			If dtLastTimeFilesSQLChecked.AddMinutes(intIntervalMinutesFilesSQL) >= Now Then
				Exit Sub

			End If

		End If

		' The timestamp is set before starting the jobs, so the next wait counts from this
		' attempt.
		dtLastTimeFilesSQLChecked = Now
		myProcess_FileEvents_InUse = True

		Me.EventLog.WriteEntry(EN_SERVICE_NAME_EVENT_LOG_TEXT, My.Resources.Processing_For_File_System_Delivery_Events, EventLogEntryType.Information)

		myProcess_FileEvents = Utilities.ReportRunnerRunAsAnotherProcess(strExecutablePathAndFileName, ARGUMENT_PROCESS_COMMANDS_FOR_FILESYSTEM_DELIVERY_EVENTS)
		myProcess_SQLEvents_InUse = True

		Me.EventLog.WriteEntry(EN_SERVICE_NAME_EVENT_LOG_TEXT, My.Resources.Processing_For_SQL_Delivery_Events, EventLogEntryType.Information)

		myProcess_SQLEvents = Utilities.ReportRunnerRunAsAnotherProcess(strExecutablePathAndFileName, ARGUMENT_PROCESS_COMMANDS_FOR_SQL_DELIVERY_EVENTS)

	End Sub

#End Region

    'UserService overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base class dispose even when disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Shared Sub Main()
        Try
            Dim ServicesToRun() As System.ServiceProcess.ServiceBase
            ServicesToRun = New System.ServiceProcess.ServiceBase() {New jnServiceReportRunnerEventServer}
            ' Run blocks while the service is hosted and returns once it stops.
            System.ServiceProcess.ServiceBase.Run(ServicesToRun)
        Catch ex As Exception
            ' The shared WriteEntry names the source directly, because no service instance is
            ' available here.
            System.Diagnostics.EventLog.WriteEntry(EN_SERVICE_NAME_EVENT_LOG_TEXT, "Service start error: " & ex.Message, EventLogEntryType.Error)
        End Try
    End Sub

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CanPauseAndContinue = True
        Me.CanShutdown = True
        Me.CanStop = True
        Me.ServiceName = SERVICE_NAME_REPORTRUNNER_FILE_SQL_DELIVERY_EVENTS
    End Sub

End Class
