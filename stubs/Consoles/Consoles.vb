' STAND-IN for two Windows programs that the monitor window opens and that are not here: the
' Services console (run as Services.msc) and the Event Viewer (Eventvwr.msc). One program under both
' names; each shows this machine's answer in a plain window: the state of the service JNRRB_ES from
' the controller's lock file, or the entries under the event-log folder (MONO_EVENTLOG_TYPE=local:FOLDER).
Imports System.Configuration
Imports System.Windows.Forms

Module Consoles

    Sub Main()
        Dim strName As String = IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location)
        Dim strText As String
        Select Case strName
            Case "Services.msc"
                Dim strLock As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("ServiceLockFile"))
                Dim strPid As String = If(IO.File.Exists(strLock), IO.File.ReadAllText(strLock).Trim(), "")
                strText = "JNRRB_ES" & vbTab & If(strPid <> "" AndAlso IO.Directory.Exists("/proc/" & strPid), "Running (PID " & strPid & ")", "Stopped")
            Case Else
                Dim strFolder As String = (Environment.GetEnvironmentVariable("MONO_EVENTLOG_TYPE") & "").Replace("local:", "")
                strText = If(IO.Directory.Exists(strFolder),
                             String.Join(vbCrLf & vbCrLf, IO.Directory.GetFiles(strFolder, "*.log", IO.SearchOption.AllDirectories).OrderBy(Function(f) Val(IO.Path.GetFileNameWithoutExtension(f))).Select(Function(f) IO.File.ReadAllText(f).Replace(vbNullChar, "").Trim())),
                             "No event log folder (MONO_EVENTLOG_TYPE=local:FOLDER).")
        End Select
        Dim oView As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Text = strText}
        Dim oWindow As New Form With {.Text = strName, .Width = 800, .Height = 500}
        oWindow.Controls.Add(oView)
        Application.Run(oWindow)
    End Sub

End Module
