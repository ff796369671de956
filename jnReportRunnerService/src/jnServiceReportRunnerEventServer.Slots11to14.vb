' Polls the worker processes held in slots 11 through 14, with one method per slot that each
' follow the same three-way check. If the slot's process has exited, the method logs its exit
' code, sends a notification, disposes it and releases the slot's in-use flag, name string and
' share of intMaxBatchProcesses. If it is still running and responding, only a notification with
' its name and Id is sent. If it is running but not responding, only an event-log entry is
' written. The intMaxBatchProcesses counter is shared by all four slots, so every exited-slot
' release changes the same total.
Imports Instances

Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase


    ''' <summary>
    ''' Handles slot 11. The caller must have started _process11 first, because HasExited and
    ''' Responding are read from it directly.
    ''' </summary>
    Private Sub CheckProcess11()
        ' HasExited has to be tested first, since Process.ExitCode can only be read once the
        ' process has ended.
        If _process11.HasExited Then
            ' A zero exit code and a non-zero one get different message text and different entry
            ' types, both taken from ConstantTable and cast to EventLogEntryType.
            If _process11.ExitCode = 0 Then
                EventLogger(StringTable.ReadString(156), StringTable.ReadString(6586) & _process11.ExitCode, CType(ConstantTable.ReadInt32(1588), EventLogEntryType))
            Else
                EventLogger(StringTable.ReadString(156), StringTable.ReadString(6633) & _process11.ExitCode, CType(ConstantTable.ReadInt32(1592), EventLogEntryType))
            End If
            ' The subject is the machine name plus fixed table text. The table string at 3757
            ' marks this as slot 11. The last argument is empty here, while in the
            ' still-responding case it carries the process name and Id.
            jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & _
                                    StringTable.ReadString(777) & StringTable.ReadString(3449) & _
                                    StringTable.ReadString(683) & StringTable.ReadString(3480), _
                                  StringTable.ReadString(637), StringTable.ReadString(3757), "")
            ' ExitCode has already been logged above this line, because the Process object's
            ' properties cannot be read after Dispose.
            If _process11 IsNot Nothing Then
                _process11.Dispose()
            End If
            ' The in-use flag is a Boolean derived from a table integer. Any non-zero value sets
            ' it True and zero sets it False.
            myProcess_11_InUse = ConstantTable.ReadInt32(1596) <> 0
            strProcess11 = ""
            ' The table value is added to the shared batch counter when the slot is released. The
            ' same counter is adjusted by the other slot checks, so the running total reflects
            ' every release.
            intMaxBatchProcesses = intMaxBatchProcesses + ConstantTable.ReadInt32(1600)
            Exit Sub
        End If
        ' This is reached only while the process is still running. A responding process is
        ' reported and left untouched, so the slot stays in use.
        If _process11.Responding Then
            ' The extra detail is the process name, a table separator and the OS process Id, so
            ' the recipient can find the exact instance.
            jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & _
                                    StringTable.ReadString(777) & StringTable.ReadString(3449) & _
                                    StringTable.ReadString(683) & StringTable.ReadString(3480), _
                                  StringTable.ReadString(637), StringTable.ReadString(3757), _
                                  _process11.ProcessName & StringTable.ReadString(4245) & _process11.Id)
            Exit Sub
        End If
        ' The process is still running but not responding. It is only logged, with no
        ' notification, no disposal and no slot release.
        EventLogger(StringTable.ReadString(156), StringTable.ReadString(6698), CType(ConstantTable.ReadInt32(1604), EventLogEntryType))
    End Sub

    ''' <summary>
    ''' Handles slot 12 in the same way as slot 11, using _process12, the table string at 3776 and
    ''' its own table entries.
    ''' </summary>
    Private Sub CheckProcess12()
        If _process12.HasExited Then
            If _process12.ExitCode = 0 Then
                EventLogger(StringTable.ReadString(156), StringTable.ReadString(6836) & _process12.ExitCode, CType(ConstantTable.ReadInt32(1608), EventLogEntryType))
            Else
                EventLogger(StringTable.ReadString(156), StringTable.ReadString(6883) & _process12.ExitCode, CType(ConstantTable.ReadInt32(1612), EventLogEntryType))
            End If
            jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & _
                                    StringTable.ReadString(777) & StringTable.ReadString(3449) & _
                                    StringTable.ReadString(683) & StringTable.ReadString(3480), _
                                  StringTable.ReadString(637), StringTable.ReadString(3776), "")
            If _process12 IsNot Nothing Then
                _process12.Dispose()
            End If
            ' This releases slot 12's flag. Together with clearing strProcess12 below, the slot
            ' becomes free for reuse.
            myProcess_12_InUse = ConstantTable.ReadInt32(1616) <> 0
            strProcess12 = ""
            intMaxBatchProcesses = intMaxBatchProcesses + ConstantTable.ReadInt32(1620)
            Exit Sub
        End If
        If _process12.Responding Then
            jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & _
                                    StringTable.ReadString(777) & StringTable.ReadString(3449) & _
                                    StringTable.ReadString(683) & StringTable.ReadString(3480), _
                                  StringTable.ReadString(637), StringTable.ReadString(3776), _
                                  _process12.ProcessName & StringTable.ReadString(4245) & _process12.Id)
            Exit Sub
        End If
        EventLogger(StringTable.ReadString(156), StringTable.ReadString(6948), CType(ConstantTable.ReadInt32(1624), EventLogEntryType))
    End Sub

    ''' <summary>
    ''' Handles slot 13 in the same way as slot 11, using _process13, the table string at 3795 and
    ''' its own table entries.
    ''' </summary>
    Private Sub CheckProcess13()
        If _process13.HasExited Then
            If _process13.ExitCode = 0 Then
                EventLogger(StringTable.ReadString(156), StringTable.ReadString(7086) & _process13.ExitCode, CType(ConstantTable.ReadInt32(1628), EventLogEntryType))
            Else
                EventLogger(StringTable.ReadString(156), StringTable.ReadString(7133) & _process13.ExitCode, CType(ConstantTable.ReadInt32(1632), EventLogEntryType))
            End If
            jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & _
                                    StringTable.ReadString(777) & StringTable.ReadString(3449) & _
                                    StringTable.ReadString(683) & StringTable.ReadString(3480), _
                                  StringTable.ReadString(637), StringTable.ReadString(3795), "")
            If _process13 IsNot Nothing Then
                _process13.Dispose()
            End If
            myProcess_13_InUse = ConstantTable.ReadInt32(1636) <> 0
            strProcess13 = ""
            ' Slot 13's release adds to the same intMaxBatchProcesses counter that the other slots
            ' adjust.
            intMaxBatchProcesses = intMaxBatchProcesses + ConstantTable.ReadInt32(1640)
            Exit Sub
        End If
        If _process13.Responding Then
            jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & _
                                    StringTable.ReadString(777) & StringTable.ReadString(3449) & _
                                    StringTable.ReadString(683) & StringTable.ReadString(3480), _
                                  StringTable.ReadString(637), StringTable.ReadString(3795), _
                                  _process13.ProcessName & StringTable.ReadString(4245) & _process13.Id)
            Exit Sub
        End If
        EventLogger(StringTable.ReadString(156), StringTable.ReadString(7198), CType(ConstantTable.ReadInt32(1644), EventLogEntryType))
    End Sub

    ''' <summary>
    ''' Handles slot 14 in the same way as slot 11, using _process14, the table string at 3814 and
    ''' its own table entries.
    ''' </summary>
    Private Sub CheckProcess14()
        If _process14.HasExited Then
            If _process14.ExitCode = 0 Then
                EventLogger(StringTable.ReadString(156), StringTable.ReadString(7336) & _process14.ExitCode, CType(ConstantTable.ReadInt32(1648), EventLogEntryType))
            Else
                EventLogger(StringTable.ReadString(156), StringTable.ReadString(7383) & _process14.ExitCode, CType(ConstantTable.ReadInt32(1652), EventLogEntryType))
            End If
            jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & _
                                    StringTable.ReadString(777) & StringTable.ReadString(3449) & _
                                    StringTable.ReadString(683) & StringTable.ReadString(3480), _
                                  StringTable.ReadString(637), StringTable.ReadString(3814), "")
            If _process14 IsNot Nothing Then
                _process14.Dispose()
            End If
            myProcess_14_InUse = ConstantTable.ReadInt32(1656) <> 0
            strProcess14 = ""
            ' Slot 14's release adjusts the shared batch counter after its name string has been
            ' cleared.
            intMaxBatchProcesses = intMaxBatchProcesses + ConstantTable.ReadInt32(1660)
            Exit Sub
        End If
        If _process14.Responding Then
            jnSendNotification(My.Computer.Name & StringTable.ReadString(618) & _
                                    StringTable.ReadString(777) & StringTable.ReadString(3449) & _
                                    StringTable.ReadString(683) & StringTable.ReadString(3480), _
                                  StringTable.ReadString(637), StringTable.ReadString(3814), _
                                  _process14.ProcessName & StringTable.ReadString(4245) & _process14.Id)
            Exit Sub
        End If
        ' The non-responding case for slot 14 writes a log entry only, and the slot's state is
        ' left as it was.
        EventLogger(StringTable.ReadString(156), StringTable.ReadString(7448), CType(ConstantTable.ReadInt32(1664), EventLogEntryType))
    End Sub

End Class
