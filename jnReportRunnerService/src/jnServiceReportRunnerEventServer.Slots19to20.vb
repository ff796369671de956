Imports System.ServiceProcess
Imports System.IO


Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase

    'define variable



    ''' <summary>  
    ''' This function checks to see if process is running
    ''' </summary>
    Private Sub CheckProcess19()

        'check if the process reference is still good
        If Not _process19 Is Nothing Then
            'check if process is running
            If _process19.HasExited = True Then

                ' ExitCode can only be read once HasExited is True. Reading it earlier throws,
                ' which is why it sits inside this branch.
                If _process19.ExitCode <> 0 Then
                    'log event
                    Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_19" + VBLF _
                                             + "Process 19 Finished With Errors." + VBLF _
                                             + "Process Number: " + CStr(_process19.ExitCode), _
                                             EventLogEntryType.Error, gc_intEventIDInformation)
                Else
                    'log event
                    Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_19" + VBLF _
                                             + "Process 19 Finished Successfully." + VBLF _
                                             + "Process Number: " + CStr(_process19.ExitCode), _
                                             EventLogEntryType.Information, EventIDsInformation.intProcess19_Finished)
                End If
                'log event
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_19: dispose process. " + VBLF _
                                       + "Process will be invoked on the next iteration." + VBLF _
                                        + "myProcess_19_InUse=False" _
                                       , EventLogEntryType.Information, EventIDsInformation.intUnclassified)


                ' Everything logged about the process, including ExitCode, is read before this
                ' point. A disposed Process can no longer be queried.
                _process19.Dispose()
                ' With the flag cleared, the next iteration may start a new process in this slot.
                myProcess_19_InUse = False
                strProcess19 = ""

                ' This returns the slot taken by process 19. It must run exactly once per exit, or
                ' the free-slot count drifts.
                intMaxBatchProcesses = intMaxBatchProcesses + intcIncrementByOne

            ElseIf _process19.Responding Then
                'log event
                'leave this informational in case I need to trouble shoot.
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_19: Process Responding" + VBLF _
                    + RPTFILES.gc_strPATH_TO_RPT_Process_19 + "RPT_Event.exe" + VBLF _
                    + "Process ID = " + _process19.ProcessName, _
                    EventLogEntryType.Information, EventIDsInformation.intProcess19_Responding)

            Else
                'log event
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_19: Process Not Responding" + VBLF _
                    + RPTFILES.gc_strPATH_TO_RPT_Process_19 + "RPT_Event.exe" + VBLF _
                    + "Process ID = " + _process19.ProcessName, _
                    EventLogEntryType.Warning, EventIDsInformation.intProcess19_NotResponding)

            End If
        Else
            'should not get in here
            Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_19:  Process Object does not Exist." + VBLF _
                                         + RPTFILES.gc_strPATH_TO_RPT_Process_19 + "RPT_Event.exe", _
                                         EventLogEntryType.Warning, EventIDsInformation.intProcess19_DoesNotExist)

        End If



    End Sub

    ''' <summary>  
    ''' This function checks to see if process is running
    ''' </summary>
    Private Sub CheckProcess20()

        'check if the process reference is still good
        If Not _process20 Is Nothing Then
            'check if process is running
            If _process20.HasExited = True Then

                ' As with process 19, ExitCode is only valid after HasExited.
                If _process20.ExitCode <> 0 Then
                    'log event
                    Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_20" + VBLF _
                                             + "Process 20 Finished With Errors." + VBLF _
                                             + "Process Number: " + CStr(_process20.ExitCode), _
                                             EventLogEntryType.Error, gc_intEventIDInformation)
                Else
                    'log event
                    Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_20" + VBLF _
                                             + "Process 20 Finished Successfully." + VBLF _
                                             + "Process Number: " + CStr(_process20.ExitCode), _
                                             EventLogEntryType.Information, EventIDsInformation.intProcess20_Finished)
                End If
                'log event
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_20: dispose process. " + VBLF _
                                         + "Process will be invoked on the next iteration." + VBLF _
                                         + "myProcess_20_InUse=False" _
                                         , EventLogEntryType.Information, EventIDsInformation.intUnclassified)

                ' The exit code has already been logged. Nothing may read _process20 after this.
                _process20.Dispose()
                myProcess_20_InUse = False
                strProcess20 = ""

                ' This returns the slot taken by process 20. It runs once per observed exit.
                intMaxBatchProcesses = intMaxBatchProcesses + intcIncrementByOne


            ElseIf _process20.Responding Then
                'log event
                'leav this informational in case I need to trouble shoot.
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_20: Process Responding" + VBLF _
                    + RPTFILES.gc_strPATH_TO_RPT_Process_20 + "RPT_Event.exe" + VBLF _
                    + "Process ID = " + _process20.ProcessName, _
                    EventLogEntryType.Information, EventIDsInformation.intProcess20_Responding)


            Else
                'log event
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_20: Process Not Responding" + VBLF _
                    + RPTFILES.gc_strPATH_TO_RPT_Process_20 + "RPT_Event.exe" + VBLF _
                    + "Process ID = " + _process20.ProcessName, _
                    EventLogEntryType.Warning, EventIDsInformation.intProcess20_NotResponding)

            End If
        Else
            'should not get in here
            Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_20:  Process Object does not Exist." + VBLF _
                                         + RPTFILES.gc_strPATH_TO_RPT_Process_20 + "RPT_Event.exe", _
                                         EventLogEntryType.Warning, EventIDsInformation.intProcess20_DoesNotExist)
        End If
    End Sub


    ''' <summary>  
    ''' This function loads the files of the input directory, sorted by last write time
    ''' </summary>
    Private Function jnLoadAndSortInputDirectoryFiles(ByVal strInputDirectoryToWatch As String) As Array

        'put this in just cause I don't know if the processing is actually getting this far.
        Call EventLog.WriteEntry(gc_strModuleName, "jnLoadAndSortInputDirectoryFiles: " + VBLF _
                                 + "Input Directory To Watch: " + strInputDirectoryToWatch, EventLogEntryType.Information)

        'load files in directory
        Dim arrFiles() As String = Directory.GetFiles(strInputDirectoryToWatch, "*")

        'put directory file names in one array
        Dim arrFileName(0) As String
        ' On an empty folder this placeholder is never overwritten, so the result holds one empty
        ' name rather than no entries. Callers must treat an empty string as "no file waiting".
        arrFileName(0) = ""

        'put file date affected in other same order
        Dim arrFileDateAffected(0) As Date
        ' This date pairs with the placeholder name. It only survives when the folder is empty,
        ' since the first file overwrites index 0.
        arrFileDateAffected(0) = Get_Current_Date

        Dim myFileInfo As FileInfo

        Dim intCounter As Integer = 0

        'loop through all files and create two arrays
        Dim strKeyFile As String
        ' Both arrays grow by one per file at the same index, so the date at i always belongs to
        ' the name at i. The sort below depends on that pairing.
        For Each strKeyFile In arrFiles

            'load one file
            myFileInfo = My.Computer.FileSystem.GetFileInfo(strKeyFile)

            'load 1st array
            ReDim Preserve arrFileName(intCounter)
            arrFileName(intCounter) = strKeyFile

            'load 2nd array
            ReDim Preserve arrFileDateAffected(intCounter)
            ' Files are ordered by last write time, not creation time, so rewriting a file moves
            ' it later in the queue.
            arrFileDateAffected(intCounter) = myFileInfo.LastWriteTime

            'add to counter
            intCounter = intCounter + 1
            myFileInfo = Nothing
        Next strKeyFile

        'sort array --- may vb6-like code to c++ but works nice can still use it.
        System.Array.Sort(arrFileDateAffected, arrFileName)

        Call EventLog.WriteEntry(gc_strModuleName, "jnLoadAndSortInputDirectoryFiles: Done", EventLogEntryType.Information)

        'put it in the work array
        Return arrFileName

    End Function

    ''' <summary>
    ''' Checks the RPT events process the same way as the slot 19 and 20 checks, with one
    ''' difference: when it exits, the free-slot count is not raised. A process with no main window
    ''' always reports Responding, so the "not responding" warning can only fire for a windowed
    ''' process.
    ''' </summary>
    Private Sub jnCheckProcess_RPTEvents()

        'check if the process reference is still good
        If Not myProcess_RPTEvents Is Nothing Then
            'check if process is running
            If myProcess_RPTEvents.HasExited = True Then

                If myProcess_RPTEvents.ExitCode <> 0 Then
                    'log event
                    Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_RPTEvents" + VBLF _
                                             + "Process RPTEvents Finished With Errors." + VBLF _
                                             + "Process Number: " + CStr(myProcess_RPTEvents.ExitCode), _
                                             EventLogEntryType.Error, gc_intEventIDInformation)
                Else
                    'log event
                    Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_RPTEvents" + VBLF _
                                             + "Process RPTEvents Finished Successfully." + VBLF _
                                             + "Process Number: " + CStr(myProcess_RPTEvents.ExitCode), _
                                             EventLogEntryType.Information, EventIDsInformation.intProcessRPTEvents_Finished)
                End If
                'log event
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_RPTEvents: dispose process. " + VBLF _
                                         + "Process will be invoked on the next iteration." + VBLF _
                                         + "myProcess_RPTEvents_InUse=False" _
                                         , EventLogEntryType.Information, EventIDsInformation.intUnclassified)


                myProcess_RPTEvents.Dispose()
                ' Only the in-use flag is cleared here. No job string and no batch slot are tied
                ' to this process.
                myProcess_RPTEvents_InUse = False

            ElseIf myProcess_RPTEvents.Responding Then
                'log event
                'leave this informational in case I need to trouble shoot.
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_RPTEvents: Process Responding" + VBLF _
                    + GetProcessRPTEventsEXE + VBLF _
                    + "Process ID = " + myProcess_RPTEvents.ProcessName, _
                    EventLogEntryType.Information, EventIDsInformation.intProcessRPTEvents_Responding)

            Else
                'log event
                Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_RPTEvents: Process Not Responding" + VBLF _
                    + GetProcessRPTEventsEXE + VBLF _
                    + "Process ID = " + myProcess_RPTEvents.ProcessName, _
                    EventLogEntryType.Warning, EventIDsInformation.intProcessRPTEvents_NotResponding)

            End If
        Else
            'should not get in here
            Call EventLog.WriteEntry(gc_strModuleName, "jnCheckProcess_RPTEvents:  Process Object does not Exist." + VBLF _
                + GetProcessRPTEventsEXE _
                                         , EventLogEntryType.Warning, EventIDsInformation.intProcessRPTEvents_DoesNotExist)

        End If

    End Sub


End Class
