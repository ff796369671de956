Imports System.ServiceProcess
Imports System.Configuration
Imports System.Timers

Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase

    Protected Overrides Sub OnStart(ByVal args() As String)
        Try
            EventLog.WriteEntry(MY_SERVICE_NAME, "OnStart Event Batch Table Handler Service", EventLogEntryType.Information)

            Me.ExitCode = 0

            EventLog.WriteEntry(MY_SERVICE_NAME, "The timer enabled state was " & mvTimer.Enabled & " prior to OnStart.", EventLogEntryType.Information)
            EventLog.WriteEntry(MY_SERVICE_NAME, "The timer enabled state was set to " & mvTimer.Enabled & " during OnStart.", EventLogEntryType.Information)

            EventLog.WriteEntry(MY_SERVICE_NAME, "Now start the timer if it was enabled on the last pause/stop.", EventLogEntryType.Information)
            ' The timer stays disabled from here until every setting is read and both paths are
            ' checked. A start that fails, whether by a missing path or by an exception in the
            ' catch below, leaves it disabled and stops the service with exit code 1, so no tick
            ' runs on stale or partial settings.
            mvTimer.Enabled = False

            'SO CHANGING THE VALUE OF ENABLED DOES NOT CAUSE REPEAT OF TIMER EVENTS, REMOVE AND REATTACH THE EVENT EACH START.
            AddHandler mvTimer.Elapsed, AddressOf mvTimer_Elapsed
            ' OnStop and OnPause remove this handler and OnStart and OnContinue add it, so it
            ' stays attached exactly once. Adding it without a matching removal would run the tick
            ' body more than once per interval.
            EventLog.WriteEntry(MY_SERVICE_NAME, "Added the timer event handler for OnStart.", EventLogEntryType.Information)

            'SETUP OUR BASIS CONFIGURATION VALUES.
            EventLog.WriteEntry(MY_SERVICE_NAME, "Perform the initial getting of configuration settings for the service.", EventLogEntryType.Information)

            '    A.	When the service starts each time.  Rerun all config values - incase there were changes to the 
            '        config in between starts, we need to use the new config value.
            strInputDirectoryToWatch = GetConfigurationSettingString(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportRunnerServer.ini"), Registry_Report_Runner_Server_Key_Name, Registry_Report_Runner_Server_Batch_Watch_Folder, "Read the registry for the implied value which represents the directory to watch for files to input into batches.")
            ' The hours setting is scaled by the base constant, so a value of 2 gives twice
            ' DEFAULT_INTERVAL_SERVICE_BASE_TIMER_MILLISECONDS_HRS milliseconds. CDbl throws on an
            ' empty or non-numeric value, and then the catch logs it and stops the service.
            mvTimer.Interval = DEFAULT_INTERVAL_SERVICE_BASE_TIMER_MILLISECONDS_HRS * CDbl(GetConfigurationSettingString(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportRunnerServer.ini"), Registry_Report_Runner_Server_Key_Name, Registry_Report_Runner_Server_Service_Hours_Between, "Read the registry for the hours portion of the timer "))
            ' CInt throws on an empty or non-numeric value, with the same result as a bad hours
            ' setting. Values with a fraction are rounded.
            intMaxBatchProcesses = CInt(GetConfigurationSettingString(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportRunnerServer.ini"), Registry_Report_Runner_Server_Key_Name, Registry_Report_Runner_Server_Max_Batch_Processes))
            'GETTING THE REPORT RUNNER EXECUTABLE AT START IS OK BECAUSE WE DO NOT COMPILE ON THE MACHINE THAT WILL RUN THE SERVER. SO THE EXECUTABLE WONT CHANGE PER OUR OPERATIONAL MODEL UNLESS THE SERVER IS RESTARTED.
            strExecutablePathAndFileName = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, GetConfigurationSettingString(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportRunnerServer.ini"), Registry_Report_Runner_Server_Key_Name, Registry_Report_Runner_Server_File_Path, "Read the registry for the implied value which represents the path and file location of the executable program."))
            ' The minute intervals are read fresh on every start, so edits made between starts
            ' take effect without reinstalling.
            intIntervalMinutesMail = CInt(GetConfigurationSettingString(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportRunnerServer.ini"), Registry_Report_Runner_Server_Key_Name, Registry_Report_Runner_Server_Minutes_Mail_Check))
            intIntervalMinutesFilesSQL = CInt(GetConfigurationSettingString(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportRunnerServer.ini"), Registry_Report_Runner_Server_Key_Name, Registry_Report_Runner_Server_Minutes_File_SQL_Check))

            EventLog.WriteEntry(MY_SERVICE_NAME, "The configuration settings for the service have been read.", EventLogEntryType.Information)
            EventLog.WriteEntry(MY_SERVICE_NAME, "String Executable Path And File Name: " & strExecutablePathAndFileName, EventLogEntryType.Information)
            EventLog.WriteEntry(MY_SERVICE_NAME, "String Input Directory To Watch: " & strInputDirectoryToWatch, EventLogEntryType.Information)
            ' This reports the interval in minutes, derived back from the millisecond value just
            ' set.
            EventLog.WriteEntry(MY_SERVICE_NAME, "Interval Minutes Between Service Checks: " & mvTimer.Interval / MILLISECONDS_PER_MINUTE, EventLogEntryType.Information)
            EventLog.WriteEntry(MY_SERVICE_NAME, "Integer Max Batch Processes: " & intMaxBatchProcesses, EventLogEntryType.Information)
            EventLog.WriteEntry(MY_SERVICE_NAME, "Integer Interval Minutes Between Mail Checks: " & intIntervalMinutesMail, EventLogEntryType.Information)
            EventLog.WriteEntry(MY_SERVICE_NAME, "Integer Interval Minutes Between File and SQL Table Checks: " & intIntervalMinutesFilesSQL, EventLogEntryType.Information)

            'Make sure the input directory to watch exists.  If not, log error and exit.
            If Not DirectoryExists(strInputDirectoryToWatch) Then
                EventLog.WriteEntry(MY_SERVICE_NAME, "Input Batch Directory Specified In Configuration File Is Set To " & strInputDirectoryToWatch & " But Does Not Exist.", EventLogEntryType.Error)
                ' ExitCode is set before Stop so the service manager records the start as failed.
                ' Exit Sub skips the slot reset and the timer enable.
                Me.ExitCode = 1     'EXIT 1
                Me.Stop()           'STOP THE SERVICE
                Exit Sub
            End If

            'Make sure the report runner executable exists.  If not, log error and exit.
            If Not IO.File.Exists(strExecutablePathAndFileName) Then
                EventLog.WriteEntry(MY_SERVICE_NAME, "Report Runner Executable Specified In Configuration File Does Not Exist.", EventLogEntryType.Error)
                Me.ExitCode = 1     'EXIT 1
                Me.Stop()           'STOP THE SERVICE
                Exit Sub
            End If

            'IF A NOTATION EXISTS THAT PRIOR PROCESS NUMBER 1 IS IN USE WHEN THE SERVICE IS RESTARTED, THEN INITIALIZE ALL TO NO PROCESSES.
            myProcess_1_InUse = False
            ' The slot flags are instance fields, so a restart inside the same process would keep
            ' old values. They are all cleared before the first tick can see them.
            myProcess_2_InUse = False
            myProcess_3_InUse = False
            myProcess_4_InUse = False
            myProcess_5_InUse = False
            myProcess_6_InUse = False
            myProcess_7_InUse = False
            myProcess_8_InUse = False
            myProcess_9_InUse = False
            myProcess_10_InUse = False
            myProcess_11_InUse = False
            myProcess_12_InUse = False
            myProcess_13_InUse = False
            myProcess_14_InUse = False
            myProcess_15_InUse = False
            myProcess_16_InUse = False
            myProcess_17_InUse = False
            myProcess_18_InUse = False
            myProcess_19_InUse = False
            myProcess_20_InUse = False
            myProcess_RPTEvents_InUse = False
            myProcess_MailEvents_InUse = False
            myProcess_FileEvents_InUse = False
            myProcess_SQLEvents_InUse = False

            ' This is the only place OnStart enables the timer, and it happens after validation
            ' and the slot reset.
            mvTimer.Enabled = True
            bServiceIsPausedOrStopped = False
        Catch ex As Exception
            'GENERAL CATCH ALL ERROR HANDLERS GO AT THE END OF EACH SUB.
            EventLog.WriteEntry(MY_SERVICE_NAME, "OnStart Event Error Occurred " & vbCrLf & vbCrLf & ex.Message, EventLogEntryType.Error)
            Me.ExitCode = 1     'EXIT 1
            Me.Stop()           'STOP THE SERVICE
        End Try

    End Sub

    ''' <summary>
    ''' The three checks run one after another on every tick, in this order.
    ''' </summary>
    Private Sub mvTimer_Elapsed(ByVal pSender As Object, ByVal pArgs As System.Timers.ElapsedEventArgs)
        If bLogCheckIncrements = True Then
            EventLog.WriteEntry(MY_SERVICE_NAME, "Either (1) one interval has gone by OR (2) the OnStart method has been executed.", EventLogEntryType.Information)
        End If

        jnProcessReportRunnerEventServerInputQueue()

        'IF NO PROCESS_EVENTS_IN_USE ARE IN USE AND THE INTERVAL FOR FILE/SQL DIF IS EQUAL TO OR LESS THAT CURRENT INTERVAL KICK OFF THE FILE/SQL DIF PROCESS.
        ' ALSO SIMULTANEOUSLY KICK OFF THE REGULAR MAIL CHECK
        'CHECK FOR FILES TO PROCESS AND SQL RECORD NEW FILES INDICATING A BATCHID.

        CheckToRunMailRules()

        CheckToRunFileAndSQLRules()

    End Sub


    Protected Overrides Sub OnPause()

        ' Pause drops the handler as well as disabling the timer, so OnContinue must add it back
        ' to keep the pairing.
        RemoveHandler mvTimer.Elapsed, AddressOf mvTimer_Elapsed
        mvTimer.Enabled = False
        bServiceIsPausedOrStopped = True


        EventLog.WriteEntry(MY_SERVICE_NAME, "Pausing Event Batch Table Handler Service", EventLogEntryType.Information)

    End Sub

    Protected Overrides Sub OnContinue()

        ' Continue does not reread the configuration or reset the slot flags. The values from the
        ' last OnStart stay in force.
        AddHandler mvTimer.Elapsed, AddressOf mvTimer_Elapsed
        EventLog.WriteEntry(MY_SERVICE_NAME, "Continuing Event Batch Table Handler Service", EventLogEntryType.Information)
        mvTimer.Enabled = True    'START THE TIMER - ONLY CHANGING THE ENABLED VALUE TO TRUE.
        bServiceIsPausedOrStopped = False

    End Sub

    Protected Overrides Sub OnStop()

        'STOP THE MAIN SERVICE BASE TIMER EVENTS
        mvTimer.Enabled = False
        ' The flag is set right after the timer is disabled, before the handler is removed.
        bServiceIsPausedOrStopped = True

        'REMOVE THE EVENT SO NO ACCIDENTAL INTERVAL OCCURS WHILE SHUTTING DOWN
        RemoveHandler mvTimer.Elapsed, AddressOf mvTimer_Elapsed

        EventLog.WriteEntry(MY_SERVICE_NAME, "Stopping Event Batch Table Handler Service", EventLogEntryType.Information)

    End Sub

    Protected Overrides Sub OnShutdown()

        ''b.	Has it ever failed that when the server was shutdown there was was no end of the server processes so that nothing was cleaned up in the server machine?
        ''Yes for sure.  If we batch events then we are going to get the same problem where because the .net can not cancel a child thread - it can only ask it politely
        ''   that happens if the child process might have memory resources allocated that are not cleaned up when force closed or such - place a section in the mix of
        ''   the main service code that can be gracefully shutdown on an OnShutdown event.
        ''   The OS will run the OnShutdown Event and give this apps 'X' amount of time to shutdown allocated resources.  This can be controlled in the registry.

        ''If you close the background thread, it should stop on its own, unless
        ''some synchronization object is involved and its preventing the thread
        ''from being aborted.

        ''Aborting a thread in .NET is not the same as killing a thread out of
        ''a carbine rifle. The CLR performs a graceful async destruction of the
        ''thread.

        OnShutdownService(Me)
        ' Unlike OnStop, the Elapsed handler is left attached here and only Enabled is cleared.
        ' OnShutdownService runs first, while the timer is still enabled.
        mvTimer.Enabled = False
        bServiceIsPausedOrStopped = True


        'DATA.NET.SQLCLIENT.SQLCONNECTION OBJECTS CREATE A SEPARATE THREAD FOR EACH CONNECTION OBJECT THAT IS OPENED. THE GARBAGE COLLECTOR ISN'T INVOLVED WITH THREAD DESTRUCTION, SO THESE WILL PERSIST EVEN AFTER THE CONNECTION IS DISPOSED OR GOES OUT OF SCOPE. 
        '  EXPLICITLY CALLING DISPOSE ON THE SQLCONNECTION OBJECTS IS STILL DEEMED A BEST PRACTICE AND DISPOSE OR CLOSE WILL END THE THREAD VIA ANY CLOSE OR DISPOSE COMMANDS.  IN
        '  THE SQL AGENT SERVICES REPORT RUNNER CODE WE CLOSE AND DISPOSE OF EXPLICITELY ALL SQL(CONNECTIONS).

        EventLog.WriteEntry(MY_SERVICE_NAME, "Shutting Down Event Batch Table Handler Service", EventLogEntryType.Information)


    End Sub

End Class
