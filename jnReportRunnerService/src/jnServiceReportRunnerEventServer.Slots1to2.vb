' Tracks up to twenty batch slots by the file name each one is processing, and polls the worker
' processes behind the first two slots. jnIsFileAlreadyBeingProcessed compares a candidate name
' against every slot name. When a slot's process has exited, its CheckProcess routine closes the
' handle, clears the in-use flag and the name, and adds capacity back to intMaxBatchProcesses. A
' slot's name is cleared only in that exit branch, so a file keeps reporting as busy until a
' CheckProcess call sees its process finish. Option Compare Text makes all of these string
' comparisons case-insensitive.
Option Compare Text

Imports Instances

Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase

    ' Class variables

    Private Function jnIsFileAlreadyBeingProcessed(ByVal strFileNameToCheck As String) As Boolean
        ' Starts False and becomes True at the first slot that matches; the ElseIf chain stops
        ' comparing once a match is found.
        Dim blnFileAlreadyBeingProcessed As Boolean = False

        ' Under Option Compare Text, "Report.TXT" equals "report.txt", so names that differ only
        ' in case count as the same file.
        If strProcess1 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess2 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess3 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess4 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess5 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess6 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess7 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess8 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess9 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess10 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess11 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess12 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess13 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess14 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess15 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess16 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess17 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess18 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess19 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        ElseIf strProcess20 = strFileNameToCheck Then
            blnFileAlreadyBeingProcessed = True
        End If

        Return blnFileAlreadyBeingProcessed
    End Function

    ''' <summary>
    ''' Each call ends in one of three outcomes: the exited branch frees slot 1, the responding
    ''' branch only notifies, and otherwise a warning is logged.
    ''' </summary>
    Private Sub CheckProcess1()
        ' HasExited is tested first because ExitCode can only be read once the process has exited.
        If _process1.HasExited Then
            ' An exit code of 0 logs one message and entry type, and any other code logs another;
            ' both entry types come from the constant table.
            If _process1.ExitCode = 0 Then
                EventLog.WriteEntry(StringTable.ReadString(156), StringTable.ReadString(4137) & _process1.ExitCode.ToString, CType(ConstantTable.ReadInt32(1388), EventLogEntryType))
            Else
                EventLog.WriteEntry(StringTable.ReadString(156), StringTable.ReadString(4182) & _process1.ExitCode.ToString, CType(ConstantTable.ReadInt32(1392), EventLogEntryType))
            End If
            ' This notification is sent for either exit code and passes an empty final argument,
            ' while the running case below passes the process name and id there.
            jnSendNotification(InstanceHolder28.Invoke(SingletonHolder126.Invoke()) & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3585), "")
            If _process1 IsNot Nothing Then
                _process1.Close()
            End If
            ' Clearing both the flag and the name frees the slot for reuse and stops
            ' jnIsFileAlreadyBeingProcessed from matching this file.
            myProcess_1_InUse = False
            strProcess1 = ""
            ' Raises intMaxBatchProcesses by a constant-table amount once for each exit observed,
            ' because the Return follows straight after.
            intMaxBatchProcesses += ConstantTable.ReadInt32(1400)
            Return
        End If
        ' For a live process whose main window is handling messages, a notification is sent and
        ' the slot stays occupied.
        If _process1.Responding Then
            jnSendNotification(InstanceHolder28.Invoke(SingletonHolder126.Invoke()) & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3585), _process1.ProcessName & StringTable.ReadString(4245) & _process1.Id.ToString)
            Return
        End If
        ' Reached only when the process has neither exited nor is responding; the slot is left
        ' occupied.
        EventLog.WriteEntry(StringTable.ReadString(156), "Batch Process is running and file(s) was being processed.", EventLogEntryType.Warning)
    End Sub

    ''' <summary>
    ''' Same flow as CheckProcess1 on the slot 2 fields, with its own message keys, entry-type
    ''' constants and third notification argument.
    ''' </summary>
    Private Sub CheckProcess2()
        If _process2.HasExited Then
            If _process2.ExitCode = 0 Then
                EventLog.WriteEntry(StringTable.ReadString(156), StringTable.ReadString(4384) & _process2.ExitCode.ToString, CType(ConstantTable.ReadInt32(1408), EventLogEntryType))
            Else
                EventLog.WriteEntry(StringTable.ReadString(156), StringTable.ReadString(4429) & _process2.ExitCode.ToString, CType(ConstantTable.ReadInt32(1412), EventLogEntryType))
            End If
            jnSendNotification(InstanceHolder28.Invoke(SingletonHolder126.Invoke()) & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3602), "")
            If _process2 IsNot Nothing Then
                _process2.Close()
            End If
            myProcess_2_InUse = False
            strProcess2 = ""
            ' Reads its own constant rather than the one slot 1 uses, so the amount added back per
            ' slot can differ.
            intMaxBatchProcesses += ConstantTable.ReadInt32(1420)
            Return
        End If
        If _process2.Responding Then
            jnSendNotification(InstanceHolder28.Invoke(SingletonHolder126.Invoke()) & StringTable.ReadString(618) & StringTable.ReadString(777) & StringTable.ReadString(3449) & StringTable.ReadString(683) & StringTable.ReadString(3480), StringTable.ReadString(637), StringTable.ReadString(3602), _process2.ProcessName & StringTable.ReadString(4245) & _process2.Id.ToString)
            Return
        End If
        EventLog.WriteEntry(StringTable.ReadString(156), "Batch Process is running and file(s) was being processed.", EventLogEntryType.Warning)
    End Sub

End Class
