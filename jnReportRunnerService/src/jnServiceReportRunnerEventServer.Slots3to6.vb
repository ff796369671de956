Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase

    '****************************************************
    ' NOTIFICATION FUNCTION REQUEST CYCLES
    ' Receive, download and response now split into Batch Processes (This includes Report Runner)
    'All other hidden processes remain within this service
    'Report Runner also has internal hidden processes for dashboards for various types, This benefits from being a threaded
    'multi processing environment in its own right.

    Private Sub CheckProcess3()

        'Check Process is running
        If xIsProcessValid(_process3) Then
            'Check for new Notifications being cleared down :: Data Loss Prevention
            If iNotificationsToCheck(_process3) = 0 Then
                ' The count is fetched again for this message, so the logged figure comes from a
                ' separate call to the one tested above.
                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME3 & ") Running : No New Report Runner Notifications Outstanding [" & iNotificationsToCheck(_process3) & "]", C_INT_HEALTHCHECK_RESPONSE)
            Else
                'Data Loss Prevention Warning :: Report Runner needs to kill itself off to pick up new Notifications or keep Outlook 2010 from locking up ?
                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME3 & ") Running : " & iNotificationsToCheck(_process3) & " New Report Runner Notifications Outstanding (Possible Outlook Problem)", C_INT_HEALTHCHECK_NOTIFICATION)
            End If

            SendEMailTest("Database Changes Process", C_STR_VALNOVAN_EMAIL_ADDRESS, C_STR_VALNOVAN_EMAIL_ADDRESS, "Database Changes Process : Running : iNotificationsToCheck Test", iNotificationsToCheck(_process3))

            'Set process Threads to Running
            myProcess_3_InUse = C_BOOL_PROCESS_IN_USE

            'NEW ENHANCED NOTIFICATION SYSTEM
            xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME3 & ") STARTING: Adding to Batch Process Limit (" & intMaxBatchProcesses & ")", C_INT_HEALTHCHECK_PROCESS_STARTED)
            strProcess3 = C_STR_EMPTY
            ' The log line above shows the total before this addition. The load is added again on
            ' every cycle the worker is found running, so the total grows with the number of
            ' cycles and not just the number of workers. With a load of 2, three running cycles
            ' raise it by 6.
            intMaxBatchProcesses = intMaxBatchProcesses + C_INT_PROCESS_BATCH_LOAD_3

        Else

            ' Separates a worker that has stopped from one not yet seen running. Only a worker
            ' that has run before triggers an alert email; the other is only logged as waiting.
            If bWasProcessEverRunning(_process3) Then

                ' The slot is freed below, so this email goes out once per stopped worker. The
                ' subject and body name the worker by its role, not by C_STR_RR_PROCESS_NAME3.
                SendEMail(Process.GetCurrentProcess().MachineName & ":Database Changes (Batch Process)", C_STR_EMAIL_LOG_FAO & ":Database Changes (Batch Process) Not Running", "Database Changes Batch Process Not Running", C_STR_EMAIL_PRIORITY_ACTIONED)

                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME3 & ") Not Running : Restarting", C_INT_HEALTHCHECK_RESTARTING)
                ' Frees the slot, so a new report can start in it and the scan loop can end.
                myProcess_3_InUse = False
                strProcess3 = C_STR_EMPTY

            Else

                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME3 & ") Not Initialised: Starting ", C_INT_HEALTHCHECK_WAITING)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same steps as CheckProcess3 for worker 4, using its own handle, flag, load constant and
    ''' alert text, without the extra test email.
    ''' </summary>
    Private Sub CheckProcess4()

        'Check Process is running
        If xIsProcessValid(_process4) Then
            'Check for new Notifications being cleared down :: Data Loss Prevention
            If iNotificationsToCheck(_process4) = 0 Then
                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME4 & ") Running : No New Report Runner Notifications Outstanding [" & iNotificationsToCheck(_process4) & "]", C_INT_HEALTHCHECK_RESPONSE)
            Else
                'Data Loss Prevention Warning :: Report Runner needs to kill itself off to pick up new Notifications or keep Outlook 2010 from locking up ?
                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME4 & ") Running : " & iNotificationsToCheck(_process4) & " New Report Runner Notifications Outstanding (Possible Outlook Problem)", C_INT_HEALTHCHECK_NOTIFICATION)
            End If

            'Set process Threads to Running
            myProcess_4_InUse = C_BOOL_PROCESS_IN_USE

            'NEW ENHANCED NOTIFICATION SYSTEM
            xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME4 & ") STARTING: Adding to Batch Process Limit (" & intMaxBatchProcesses & ")", C_INT_HEALTHCHECK_PROCESS_STARTED)
            strProcess4 = C_STR_EMPTY
            ' Adds this worker's load on every running cycle, as in CheckProcess3.
            intMaxBatchProcesses = intMaxBatchProcesses + C_INT_PROCESS_BATCH_LOAD_4

        Else

            If bWasProcessEverRunning(_process4) Then

                SendEMail(Process.GetCurrentProcess().MachineName & ":Data Analysis Process (Experimental)", C_STR_EMAIL_LOG_FAO & ":Data Analysis Process (Experimental) Not Running", "Data Analysis Process (Experimental) Not Running", C_STR_EMAIL_PRIORITY_ACTIONED)

                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME4 & ") Not Running : Restarting", C_INT_HEALTHCHECK_RESTARTING)
                myProcess_4_InUse = False
                strProcess4 = C_STR_EMPTY

            Else

                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME4 & ") Not Initialised: Starting ", C_INT_HEALTHCHECK_WAITING)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same steps as CheckProcess4 for worker 5.
    ''' </summary>
    Private Sub CheckProcess5()

        'Check Process is running
        If xIsProcessValid(_process5) Then
            'Check for new Notifications being cleared down :: Data Loss Prevention
            If iNotificationsToCheck(_process5) = 0 Then
                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME5 & ") Running : No New Report Runner Notifications Outstanding [" & iNotificationsToCheck(_process5) & "]", C_INT_HEALTHCHECK_RESPONSE)
            Else
                'Data Loss Prevention Warning :: Report Runner needs to kill itself off to pick up new Notifications or keep Outlook 2010 from locking up ?
                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME5 & ") Running : " & iNotificationsToCheck(_process5) & " New Report Runner Notifications Outstanding (Possible Outlook Problem)", C_INT_HEALTHCHECK_NOTIFICATION)
            End If

            'Set process Threads to Running
            myProcess_5_InUse = C_BOOL_PROCESS_IN_USE

            'NEW ENHANCED NOTIFICATION SYSTEM
            xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME5 & ") STARTING: Adding to Batch Process Limit (" & intMaxBatchProcesses & ")", C_INT_HEALTHCHECK_PROCESS_STARTED)
            strProcess5 = C_STR_EMPTY
            ' Adds this worker's load on every running cycle, as in CheckProcess3.
            intMaxBatchProcesses = intMaxBatchProcesses + C_INT_PROCESS_BATCH_LOAD_5

        Else

            If bWasProcessEverRunning(_process5) Then

                SendEMail(Process.GetCurrentProcess().MachineName & ":Export Run Process", C_STR_EMAIL_LOG_FAO & ":Export Run Process Not Running", "Export Run Process Not Running", C_STR_EMAIL_PRIORITY_ACTIONED)

                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME5 & ") Not Running : Restarting", C_INT_HEALTHCHECK_RESTARTING)
                myProcess_5_InUse = False
                strProcess5 = C_STR_EMPTY

            Else

                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME5 & ") Not Initialised: Starting ", C_INT_HEALTHCHECK_WAITING)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same steps as CheckProcess4 for worker 6.
    ''' </summary>
    Private Sub CheckProcess6()

        'Check Process is running
        If xIsProcessValid(_process6) Then
            'Check for new Notifications being cleared down :: Data Loss Prevention
            If iNotificationsToCheck(_process6) = 0 Then
                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME6 & ") Running : No New Report Runner Notifications Outstanding [" & iNotificationsToCheck(_process6) & "]", C_INT_HEALTHCHECK_RESPONSE)
            Else
                'Data Loss Prevention Warning :: Report Runner needs to kill itself off to pick up new Notifications or keep Outlook 2010 from locking up ?
                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME6 & ") Running : " & iNotificationsToCheck(_process6) & " New Report Runner Notifications Outstanding (Possible Outlook Problem)", C_INT_HEALTHCHECK_NOTIFICATION)
            End If

            'Set process Threads to Running
            myProcess_6_InUse = C_BOOL_PROCESS_IN_USE

            'NEW ENHANCED NOTIFICATION SYSTEM
            xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME6 & ") STARTING: Adding to Batch Process Limit (" & intMaxBatchProcesses & ")", C_INT_HEALTHCHECK_PROCESS_STARTED)
            strProcess6 = C_STR_EMPTY
            ' Adds this worker's load on every running cycle, as in CheckProcess3.
            intMaxBatchProcesses = intMaxBatchProcesses + C_INT_PROCESS_BATCH_LOAD_6

        Else

            If bWasProcessEverRunning(_process6) Then

                ' The body text here omits the "Not Running" wording used in the subject.
                SendEMail(Process.GetCurrentProcess().MachineName & ":Pre Run Sage Database Update Script", C_STR_EMAIL_LOG_FAO & ":Pre Run Sage Database Update Script Process Not Running", "Pre Run Sage Database Update Script Process", C_STR_EMAIL_PRIORITY_ACTIONED)

                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME6 & ") Not Running : Restarting", C_INT_HEALTHCHECK_RESTARTING)
                myProcess_6_InUse = False
                strProcess6 = C_STR_EMPTY

            Else

                xLogMessage(C_STR_LOG_INFORMATION, "Report Runner Process (" & C_STR_RR_PROCESS_NAME6 & ") Not Initialised: Starting ", C_INT_HEALTHCHECK_WAITING)

            End If

        End If

    End Sub

End Class
