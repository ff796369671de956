Imports System.ServiceProcess

Imports System.IO
Imports System.IO.Path
Imports System.IO.Directory
Imports System.IO.DirectoryInfo
Imports System.IO.File
Imports System.Diagnostics.Process


Imports System.Threading
Imports System.Threading.Thread
Imports System.Configuration.Install

Imports Instances

Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' Runs one service cycle with the timer off. It scans the watched folder and starts a report
    ''' process for each trigger file in the first free of twenty slots. It also handles queue
    ''' trigger files and checks the auto-print folder. It then waits for running reports and
    ''' rescans every 10 seconds until no slot is in use. Exceptions are logged and the slot named
    ''' by counter is released. If slots were busy at the time, the cycle restarts.
    ''' </summary>
    Private Sub jnProcessReportRunnerEventServerInputQueue()
        'jnProcessReportRunnerEventServerInputQueue is a subroutine that will read all of the data files in the 
        'input directory and send the commands independently to the Report Runner instances. 


        mvTimer.Enabled = False
        Dim strInputFileName As String = ""

        ' counter holds the number of the slot being started or whose WaitForExit was entered
        ' most recently. The Catch block uses it to pick the one slot to release. It is 0, which
        ' matches no Case, whenever no slot is being started or waited on, so such an exception
        ' releases nothing.
        Dim counter As Integer = 0
        Dim bCommitToExit As Boolean = False
        While True
            Try
                While True

                    ' GetFiles returns an array, so the file list is fixed when the pass starts.
                    ' Files added during the pass are picked up on the next scan. An exception
                    ' here, such as a missing folder, goes to the Catch block.
                    For Each strInputFileName In Directory.GetFiles(strInputDirectoryToWatch)
                        'We have found an input file. 
                        'Let's read the trigger file. 
                        'Each trigger file can have only ONE parameter
                        'passed to it. 

                        While True

                            'First, let's test to see if the service has been stopped by the OS. 
                            If bServiceIsPausedOrStopped Then
                                'This service has been stopped. 
                                WriteToEventLog(APPLICATION_NAME, EXIT_PROGRAM & APPLICATION_TERMINATED, EventLogEntryType.Error)
                                ' Returns at once, leaving running report processes and their slot
                                ' flags as they are. mvTimer also stays disabled, because the line
                                ' that re-enables it is never reached.
                                Exit Sub
                            End If

                            ' Both refresh calls run each time round this loop, including after
                            ' the waits below. The flag and count checks that follow therefore see
                            ' refreshed values, not only the changes made in this method. No slot
                            ' is being started or waited on here.
                            counter = 0
                            jnRefreshProcessStates()
                            jnRefreshBatchProcessLimit()

                            ' Only files whose upper-cased extension equals table string 2063 are
                            ' dispatched. GetExtension includes the leading dot, so the table
                            ' value must be in upper case with its dot for any file to match. Any
                            ' other file leaves this loop and goes to the queue trigger check
                            ' after it.
                            If GetExtension(strInputFileName).ToUpper() <> StringTable.ReadString(2063) Then
                                Exit While
                            End If

                            ' A positive count means a slot may be taken. If the count is positive
                            ' but all twenty flags are set, the final Else skips the file for this
                            ' pass. When the count is zero or less, the waits below block, and the
                            ' same file is tried again afterwards.
                            If intMaxBatchProcesses > 0 Then
                                'We are hasn't yet reached max batch processes limit. 
                                'Therefore, let's see if we can
                                'assign this report to a process that's
                                'free. 

                                If jnIsFileAlreadyBeingProcessed(strInputFileName) Then
                                    ' When jnIsFileAlreadyBeingProcessed returns True, the file is
                                    ' skipped for this pass without taking a slot or changing the
                                    ' count. This code does not move or delete the file.
                                    Continue For
                                End If

                                'At least one instance is available.
                                'Let's assign it to this report.
                                If Not myProcess_1_InUse Then


                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_1_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess1 = strInputFileName
                                    ' Every slot follows the same order: flag, file name, log
                                    ' entry, count, then Process.Start. The slot is already
                                    ' claimed and counted when the process launches. Slots are
                                    ' tried from 1 upward, so the lowest free slot takes the file.
                                    ' Slot 1 builds its log text from EXECUTING_PROCESS, while
                                    ' slots 2 to 20 use the literal " process to handle ".
                                    ' Anything that filters the event log must allow for both.
                                    WriteToEventLog(APPLICATION_NAME, (EXECUTABLE_NAME & " " & EXECUTING_PROCESS & strInputFileName), EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1

                                    'Let's start a new process for this report. 
                                    counter = 1
                                    _process1 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    ' Continue For ends both the inner loop and this file's
                                    ' handling. A dispatched file therefore skips the queue
                                    ' trigger check after the loop.
                                    Continue For
                                ElseIf Not myProcess_2_InUse Then


                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_2_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess2 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 2
                                    _process2 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For

                                ElseIf Not myProcess_3_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_3_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess3 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 3
                                    _process3 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For

                                ElseIf Not myProcess_4_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_4_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess4 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 4
                                    _process4 = Process.Start(strExecutablePathAndFileName, strInputFileName)
                                    Continue For

                                ElseIf Not myProcess_5_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_5_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess5 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 5
                                    _process5 = Process.Start(strExecutablePathAndFileName, strInputFileName)
                                    Continue For

                                ElseIf Not myProcess_6_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_6_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess6 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 6
                                    _process6 = Process.Start(strExecutablePathAndFileName, strInputFileName)
                                    Continue For

                                ElseIf Not myProcess_7_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_7_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess7 = strInputFileName
                                    ' Slots 7 to 10 keep their Process in _process7 to _process10,
                                    ' not in a _monitoredProcess field. Slots 11 to 14, 19 and 20
                                    ' use _processNN, and slots 15 to 18 use _reportProcessNN. The
                                    ' wait blocks and the Catch block must use the same field for
                                    ' each slot.
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 7
                                    _process7 = Process.Start(strExecutablePathAndFileName, strInputFileName)
                                    Continue For

                                ElseIf Not myProcess_8_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_8_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess8 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 8
                                    _process8 = Process.Start(strExecutablePathAndFileName, strInputFileName)
                                    Continue For

                                ElseIf Not myProcess_9_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_9_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess9 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 9
                                    _process9 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_10_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_10_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess10 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 10
                                    _process10 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For

                                ElseIf Not myProcess_11_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_11_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess11 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 11
                                    _process11 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For

                                ElseIf Not myProcess_12_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_12_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess12 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 12
                                    _process12 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_13_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_13_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess13 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 13
                                    _process13 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_14_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_14_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess14 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for report #14. 
                                    counter = 14
                                    _process14 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_15_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_15_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess15 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 15
                                    _process15 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_16_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_16_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess16 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 16
                                    _process16 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_17_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_17_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess17 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 17
                                    _process17 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_18_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_18_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess18 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 18
                                    _process18 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_19_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_19_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess19 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 19
                                    _process19 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                ElseIf Not myProcess_20_InUse Then
                                    'This instance is free.
                                    'Let's tie this report to it. 
                                    myProcess_20_InUse = True

                                    'Save the file name in a shared variable
                                    'so that we can use it to create the report.
                                    strProcess20 = strInputFileName
                                    WriteToEventLog(APPLICATION_NAME, EXECUTABLE_NAME & " process to handle " & strInputFileName, EventLogEntryType.Information)
                                    'Since we are assigning a task to this instance, let's decrement
                                    'the instance count. 
                                    intMaxBatchProcesses = intMaxBatchProcesses - 1


                                    'Let's start a new process for this report. 
                                    counter = 20
                                    _process20 = Process.Start(strExecutablePathAndFileName, strInputFileName)

                                    Continue For
                                Else
                                    'I don't think the program should ever reach here.
                                    Continue For
                                End If
                            Else
                                'We have used all of our instances of
                                'report runner. We will have to wait until
                                'a process on one of the threads is free. 

                                Threading.Thread.Sleep(THREAD_SLEEP_DURATION_DEFAULT)

                                ' Each in-use slot is waited on in order from 1 to 20, with no
                                ' timeout. This thread therefore blocks until every running report
                                ' has exited, and a long report in a low slot delays the checks of
                                ' the higher ones. counter is set before each wait so that an
                                ' exception names the slot. Nothing here clears a flag or restores
                                ' intMaxBatchProcesses. After the waits, the loop goes back to the
                                ' stop check and the refresh calls for the same file.
                                If myProcess_1_InUse Then
                                    counter = 1
                                    _process1.WaitForExit()
                                End If
                                If myProcess_2_InUse Then
                                    counter = 2
                                    _process2.WaitForExit()
                                End If
                                If myProcess_3_InUse Then
                                    counter = 3
                                    _process3.WaitForExit()
                                End If
                                If myProcess_4_InUse Then
                                    counter = 4
                                    _process4.WaitForExit()
                                End If
                                If myProcess_5_InUse Then
                                    counter = 5
                                    _process5.WaitForExit()
                                End If
                                If myProcess_6_InUse Then
                                    counter = 6
                                    _process6.WaitForExit()
                                End If
                                If myProcess_7_InUse Then
                                    counter = 7
                                    _process7.WaitForExit()
                                End If
                                If myProcess_8_InUse Then
                                    counter = 8
                                    _process8.WaitForExit()
                                End If
                                If myProcess_9_InUse Then
                                    counter = 9
                                    _process9.WaitForExit()
                                End If
                                If myProcess_10_InUse Then
                                    counter = 10
                                    _process10.WaitForExit()
                                End If
                                If myProcess_11_InUse Then
                                    counter = 11
                                    _process11.WaitForExit()
                                End If
                                If myProcess_12_InUse Then
                                    counter = 12
                                    _process12.WaitForExit()
                                End If
                                If myProcess_13_InUse Then
                                    counter = 13
                                    _process13.WaitForExit()
                                End If
                                If myProcess_14_InUse Then
                                    counter = 14
                                    _process14.WaitForExit()
                                End If
                                If myProcess_15_InUse Then
                                    counter = 15
                                    _process15.WaitForExit()
                                End If
                                If myProcess_16_InUse Then
                                    counter = 16
                                    _process16.WaitForExit()
                                End If
                                If myProcess_17_InUse Then
                                    counter = 17
                                    _process17.WaitForExit()
                                End If
                                If myProcess_18_InUse Then
                                    counter = 18
                                    _process18.WaitForExit()
                                End If
                                If myProcess_19_InUse Then
                                    counter = 19
                                    _process19.WaitForExit()
                                End If
                                If myProcess_20_InUse Then
                                    counter = 20
                                    _process20.WaitForExit()
                                End If
                            End If
                        End While

                        ' Only files that failed the dispatch extension check reach this point. A
                        ' dispatched or skipped file leaves through Continue For and never gets
                        ' here. Files that match neither table string are left untouched by this
                        ' code.
                        If GetExtension(strInputFileName).ToUpper() = StringTable.ReadString(3274) Then
                            CheckToRunRPTRules()
                        End If
                    Next
                    counter = 0


                    ' Once the auto-print folder is found missing, bSearchAutoPrintFolder is set
                    ' to False. Later passes skip this check while the flag stays False.
                    If bSearchAutoPrintFolder Then
                        ' The two table strings are appended as they are, with no path join. Any
                        ' separator between the watched folder and the sub-folder must therefore
                        ' be part of them.
                        Dim strAutoPrintFolder As String = strInputDirectoryToWatch & StringTable.ReadString(3283) & StringTable.ReadString(3296)
                        If My.Computer.FileSystem.DirectoryExists(strAutoPrintFolder) Then
                            'Since we have completed all of the tasks assigned to the event
                            'trigger triggers, let's check to see if there are any PrintText
                            'tasks. If yes, then run them. 

                            Dim bCommitToPrintAutomationQueue As Boolean = False

                            ' A new list is built on each pass, so entries from an earlier pass do
                            ' not carry over.
                            Dim alFiles As ArrayList = New ArrayList()
                            ' The auto-print queue is examined only when jnFolderHasFiles returns
                            ' True after filling alFiles.
                            If jnFolderHasFiles(strAutoPrintFolder, alFiles, False) Then

                                'Determine if the print automation queue has any files to be printed out. 
                                For Each AutoPrintFile As String In alFiles
                                    ' Both sides are upper-cased, and the entry's name is matched
                                    ' against the pattern with Like, so the asterisks are wildcards.
                                    If Not GetFileName(AutoPrintFile).ToUpper() Like UCase(APPLICATION_NAME & "*.*") Then
                                        'Exclude the jnAutoPrint.queuetrigger file itself to be processed. 

                                        For Each AutoPrintTaskFile As String In Directory.GetFiles(AutoPrintFile)
                                            ' The first file with table extension 3336 in any
                                            ' entry sets the flag and ends both loops. The queue
                                            ' is processed once per pass, however many such files
                                            ' exist. Each alFiles entry is passed to
                                            ' Directory.GetFiles, so it is enumerated as a folder.
                                            If GetExtension(AutoPrintTaskFile).ToUpper() = StringTable.ReadString(3336) Then
                                                bCommitToPrintAutomationQueue = True
                                                Exit For
                                            End If
                                        Next

                                        If bCommitToPrintAutomationQueue Then
                                            Exit For
                                        End If
                                    End If

                                Next

                                ' The print queue runs on the same thread as the scan, so the next
                                ' scan waits until it returns.
                                If bCommitToPrintAutomationQueue Then
                                    CheckToRunAutoPrintRules()
                                End If
                            End If


                        Else
                            bSearchAutoPrintFolder = False
                        End If
                    End If


                    ' bCommitToExit is reset on every pass. True here means at least one slot was
                    ' still in use and has been waited on, so the folder is scanned again after a
                    ' pause. False means no slot flag was set, and the loop ends.
                    bCommitToExit = False

                    ' Refreshed once per scan as well, so slots whose reports have finished are
                    ' freed even when no file is left in the folder.
                    jnRefreshProcessStates()
                    jnRefreshBatchProcessLimit()

                    ' These are the same sequential, untimed waits as in the dispatch loop, run
                    ' once after each scan of the folder. Each completed wait sets bCommitToExit,
                    ' and counter records the slot for the Catch block. The flags are only read
                    ' here, not cleared.
                    If myProcess_1_InUse Then
                        counter = 1
                        _process1.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_2_InUse Then
                        counter = 2
                        _process2.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_3_InUse Then
                        counter = 3
                        _process3.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_4_InUse Then
                        counter = 4
                        _process4.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_5_InUse Then
                        counter = 5
                        _process5.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_6_InUse Then
                        counter = 6
                        _process6.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_7_InUse Then
                        counter = 7
                        _process7.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_8_InUse Then
                        counter = 8
                        _process8.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_9_InUse Then
                        counter = 9
                        _process9.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_10_InUse Then
                        counter = 10
                        _process10.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_11_InUse Then
                        counter = 11
                        _process11.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_12_InUse Then
                        counter = 12
                        _process12.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_13_InUse Then
                        counter = 13
                        _process13.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_14_InUse Then
                        counter = 14
                        _process14.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_15_InUse Then
                        counter = 15
                        _process15.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_16_InUse Then
                        counter = 16
                        _process16.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_17_InUse Then
                        counter = 17
                        _process17.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_18_InUse Then
                        counter = 18
                        _process18.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_19_InUse Then
                        counter = 19
                        _process19.WaitForExit()
                        bCommitToExit = True
                    End If
                    If myProcess_20_InUse Then
                        counter = 20
                        _process20.WaitForExit()
                        bCommitToExit = True
                    End If
                    counter = 0

                    ' The loop ends only after a pass in which no slot flag was set. Apart from an
                    ' exception or a stop request, the method does not return while any slot is
                    ' marked in use.
                    If bCommitToExit = False Then
                        Exit While
                    End If
                    ' Pauses 10 seconds (10000 ms) between scans while reports are still running.
                    Sleep(10000)
                End While
            Catch ex As Exception
                ' The message includes the slot number from counter, so the event log ties the
                ' error to a slot.
                WriteToEventLog(APPLICATION_NAME, IO_END_FAIL & counter.ToString() & IO_EXCEPTION_DETAIL & ex.Message & "", EventLogEntryType.Error)
                ' Waits 30 seconds (30000 ms) before notifying and freeing the slot. This thread
                ' does nothing else meanwhile.
                Sleep(30000)
                ' Only the slot named by counter is released, and every other slot stays marked in
                ' use. For example, if slots 1 and 4 are busy and the wait on slot 4 throws,
                ' counter is 4. Slot 1 keeps its flag, its file name and its share of the count.
                Select Case counter
                    Case 1
                        ' The subject and the second argument are the same for every slot. Only
                        ' the third table string differs, one per slot number.
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3585), "")
                        If _process1 IsNot Nothing Then
                            ' Close frees this service's handle on the Process object. It does not
                            ' end the report process, which may still be running after the slot is
                            ' freed.
                            _process1.Close()
                        End If
                        myProcess_1_InUse = False
                        strProcess1 = ""
                        ' Adds back the unit taken when this slot was dispatched, keeping the
                        ' count in step with the cleared flag.
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 2
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3602), "")
                        If _process2 IsNot Nothing Then
                            _process2.Close()
                        End If
                        myProcess_2_InUse = False
                        strProcess2 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 3
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3619), "")
                        If _process3 IsNot Nothing Then
                            _process3.Close()
                        End If
                        myProcess_3_InUse = False
                        strProcess3 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 4
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3636), "")
                        If _process4 IsNot Nothing Then
                            _process4.Close()
                        End If
                        myProcess_4_InUse = False
                        strProcess4 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 5
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3653), "")
                        If _process5 IsNot Nothing Then
                            _process5.Close()
                        End If
                        myProcess_5_InUse = False
                        strProcess5 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 6
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3670), "")
                        If _process6 IsNot Nothing Then
                            _process6.Close()
                        End If
                        myProcess_6_InUse = False
                        strProcess6 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 7
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3687), "")
                        If _process7 IsNot Nothing Then
                            _process7.Close()
                        End If
                        myProcess_7_InUse = False
                        strProcess7 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 8
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3704), "")
                        If _process8 IsNot Nothing Then
                            _process8.Close()
                        End If
                        myProcess_8_InUse = False
                        strProcess8 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 9
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3721), "")
                        If _process9 IsNot Nothing Then
                            _process9.Close()
                        End If
                        myProcess_9_InUse = False
                        strProcess9 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 10
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3738), "")
                        If _process10 IsNot Nothing Then
                            _process10.Close()
                        End If
                        myProcess_10_InUse = False
                        strProcess10 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 11
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3757), "")
                        If _process11 IsNot Nothing Then
                            _process11.Close()
                        End If
                        myProcess_11_InUse = False
                        strProcess11 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 12
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3776), "")
                        If _process12 IsNot Nothing Then
                            _process12.Close()
                        End If
                        myProcess_12_InUse = False
                        strProcess12 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 13
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3795), "")
                        If _process13 IsNot Nothing Then
                            _process13.Close()
                        End If
                        myProcess_13_InUse = False
                        strProcess13 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 14
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3814), "")
                        If _process14 IsNot Nothing Then
                            _process14.Close()
                        End If
                        myProcess_14_InUse = False
                        strProcess14 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 15
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3833), "")
                        If _process15 IsNot Nothing Then
                            _process15.Close()
                        End If
                        myProcess_15_InUse = False
                        strProcess15 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 16
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3852), "")
                        If _process16 IsNot Nothing Then
                            _process16.Close()
                        End If
                        myProcess_16_InUse = False
                        strProcess16 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 17
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3871), "")
                        If _process17 IsNot Nothing Then
                            _process17.Close()
                        End If
                        myProcess_17_InUse = False
                        strProcess17 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 18
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3890), "")
                        If _process18 IsNot Nothing Then
                            _process18.Close()
                        End If
                        myProcess_18_InUse = False
                        strProcess18 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 19
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3909), "")
                        If _process19 IsNot Nothing Then
                            _process19.Close()
                        End If
                        myProcess_19_InUse = False
                        strProcess19 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                    Case 20
                        jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3928), "")
                        If _process20 IsNot Nothing Then
                            _process20.Close()
                        End If
                        myProcess_20_InUse = False
                        strProcess20 = ""
                        intMaxBatchProcesses = intMaxBatchProcesses + 1
                End Select

                ' bCommitToExit holds whatever its latest assignment left. It is reset to False
                ' before the post-scan waits and set to True after each completed wait. When True,
                ' an error that struck while slots were running restarts the whole scan. Otherwise
                ' the error is logged and the method ends.
                If bCommitToExit Then
                    WriteToEventLog(APPLICATION_NAME, StringTable.ReadString(3947), EventLogEntryType.Information)
                    ' Continue While refers to the outer loop, so the scan restarts inside a fresh
                    ' Try. bCommitToExit is cleared first, so the same error striking again before
                    ' any wait completes ends the method instead of restarting it once more.
                    bCommitToExit = False
                    Continue While
                End If
                ' This is the error path when no completed wait was recorded. The outer loop ends
                ' after this entry, and mvTimer is enabled again.
                WriteToEventLog(APPLICATION_NAME, StringTable.ReadString(4046), EventLogEntryType.Error)
            End Try
            ' Ends the outer loop after a normal finish and after a logged error with
            ' bCommitToExit False. Only the Catch block's Continue While skips this line.
            Exit While
        End While

        ' Reached after a normal finish or a logged error. A stop request returns earlier and
        ' leaves the timer off.
        mvTimer.Enabled = True
    End Sub

End Class
