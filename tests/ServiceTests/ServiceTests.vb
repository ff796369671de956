Imports System.Reflection
Imports Xunit
Imports jnReportRunnerService

''' <summary>
''' The service as Main creates it, driven through its own OnStart, timer tick, OnPause, OnContinue
''' and OnStop, with the Report Runner stand-in beside it. One class: the ini beside the service is
''' shared.
''' </summary>
Public Class ServiceTests
    Implements IDisposable

    Private Const AllMembers As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    ''' <summary>
    ''' Reaches private and friend members, shared or instance, through reflection; public members
    ''' are not matched by these flags, so public ones such as ExitCode are read directly.
    ''' </summary>
    Private ReadOnly strWatch As String = IO.Path.Combine(IO.Path.GetTempPath(), "rrwatch" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Unlike the watch folder, this path is the same for every test; StartWith overwrites it
    ''' before each OnStart.
    ''' </summary>
    Private ReadOnly strIni As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportRunnerServer.ini")
    ''' <summary>
    ''' Deleted in the constructor so that RunnerLog only shows runs started by the current test.
    ''' </summary>
    Private ReadOnly strRunnerLog As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jnReportRunner.log")
    Private ReadOnly oService As New jnServiceReportRunnerEventServer

    Public Sub New()
        IO.Directory.CreateDirectory(strWatch)
        IO.File.Delete(strRunnerLog)
    End Sub

    ''' <summary>
    ''' OnStop runs first so the timer is switched off before the watch folder and its contents are
    ''' removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CallMember("OnStop")
        IO.Directory.Delete(strWatch, True)
    End Sub

    ''' <summary>
    ''' Each setting goes on its own LF-ended line; ServiceHoursBetween=0.5 becomes a timer interval
    ''' of 0.5 × 3,600,000 = 1,800,000 ms, as the first test checks.
    ''' </summary>
    Private Sub StartWith(ByVal strWatchFolder As String, ByVal intMailMinutes As Integer, ByVal intFileSQLMinutes As Integer, Optional ByVal strRunner As String = "jnReportRunner.exe")
        IO.File.WriteAllText(strIni, "[ReportRunnerServer]" & vbLf & "BatchWatchFolder=" & strWatchFolder & vbLf &
                             "ServiceHoursBetween=0.5" & vbLf & "MaxBatchProcesses=3" & vbLf & "ReportRunnerFileName=" & strRunner & vbLf &
                             "MinutesMailCheck=" & intMailMinutes & vbLf & "MinutesFileSQLCheck=" & intFileSQLMinutes & vbLf)
        ' The empty String() is wrapped in an Object() so Invoke passes it as OnStart's single
        ' argument instead of spreading it into zero arguments.
        CallMember("OnStart", New Object() {New String() {}})
    End Sub

    ''' <summary>
    ''' Looks the method up by name alone, so an overloaded name would be ambiguous; an exception
    ''' thrown inside the member arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Function CallMember(ByVal strName As String, ParamArray args() As Object) As Object
        Return GetType(jnServiceReportRunnerEventServer).GetMethod(strName, AllMembers).Invoke(oService, args)
    End Function

    Private Function Field(ByVal strName As String) As Object
        Return GetType(jnServiceReportRunnerEventServer).GetField(strName, AllMembers).GetValue(oService)
    End Function

    ''' <summary>
    ''' Calls the timer handler directly with no sender or event args, so a poll runs at once on the
    ''' test thread instead of after the half-hour interval.
    ''' </summary>
    Private Sub Tick()
        CallMember("mvTimer_Elapsed", Nothing, Nothing)
    End Sub

    Private Sub WaitForRun(ByVal strProcessField As String)
        DirectCast(Field(strProcessField), Process).WaitForExit()
    End Sub

    ''' <summary>
    ''' Returns an empty string when no run has written the log yet.
    ''' </summary>
    Private Function RunnerLog() As String
        Return If(IO.File.Exists(strRunnerLog), IO.File.ReadAllText(strRunnerLog), "")
    End Function

    <Fact>
    Public Sub StartWithGoodIniReadsSettingsAndEnablesTimer()
        StartWith(strWatch, 5, 5)
        Dim oTimer As Timers.Timer = DirectCast(Field("mvTimer"), Timers.Timer)
        Assert.True(oTimer.Enabled)
        Assert.Equal(0.5 * 3600000, oTimer.Interval)
        Assert.Equal(3, Field("intMaxBatchProcesses"))
        ' The runner file name in the ini is resolved against the service's base directory.
        Assert.Equal(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jnReportRunner.exe"), Field("strExecutablePathAndFileName"))
        Assert.Equal(0, oService.ExitCode)
    End Sub

    <Fact>
    Public Sub StartWithMissingWatchFolderLogsErrorAndExitsWith1()
        ' A subfolder of the test's own watch folder that is never created.
        Dim strMissing As String = IO.Path.Combine(strWatch, "missing")
        StartWith(strMissing, 5, 5)
        Assert.Equal(1, oService.ExitCode)
        Assert.False(DirectCast(Field("mvTimer"), Timers.Timer).Enabled)
        ' MONO_EVENTLOG_TYPE=local:FOLDER makes the entries files under FOLDER.
        Dim strLogFolder As String = Environment.GetEnvironmentVariable("MONO_EVENTLOG_TYPE").Substring("local:".Length)
        Assert.Contains(IO.Directory.GetFiles(strLogFolder, "*.log", IO.SearchOption.AllDirectories),
                        Function(f) IO.File.ReadAllText(f).Contains("Is Set To " & strMissing & " But Does Not Exist."))
    End Sub

    <Fact>
    Public Sub PauseContinueAndStopSwitchTheTimer()
        StartWith(strWatch, 5, 5)
        Dim oTimer As Timers.Timer = DirectCast(Field("mvTimer"), Timers.Timer)
        CallMember("OnPause")
        Assert.False(oTimer.Enabled)
        Assert.True(Field("bServiceIsPausedOrStopped"))
        CallMember("OnContinue")
        Assert.True(oTimer.Enabled)
        Assert.False(Field("bServiceIsPausedOrStopped"))
        CallMember("OnStop")
        Assert.False(oTimer.Enabled)
        Assert.True(Field("bServiceIsPausedOrStopped"))
    End Sub

    ''' <summary>
    ''' Mail runs every minute; the file/SQL interval of 0 leads this test to expect no /FILE run at
    ''' all.
    ''' </summary>
    <Fact>
    Public Sub MailRunStartsOnceAndTheNextPollAfterItsExitClearsItsFlag()
        StartWith(strWatch, 1, 0)
        Tick()
        Assert.True(Field("myProcess_MailEvents_InUse"))
        WaitForRun("myProcess_MailEvents")
        ' The previous run has exited by now, so this poll is what clears the in-use flag.
        Tick()
        Assert.False(Field("myProcess_MailEvents_InUse"))
        ' Its interval has not passed again, so this tick starts no second run.
        Tick()
        Assert.False(Field("myProcess_MailEvents_InUse"))
        Assert.Single(RunnerLog().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries), Function(l) l.EndsWith(" /MAIL"))
        Assert.DoesNotContain("/FILE", RunnerLog())
    End Sub

    <Fact>
    Public Sub FileAndSQLRunsStartAsAPairAndAreFreedTogether()
        ' With only the file/SQL interval set, one tick starts both runs together.
        StartWith(strWatch, 0, 1)
        Tick()
        Assert.True(Field("myProcess_FileEvents_InUse"))
        Assert.True(Field("myProcess_SQLEvents_InUse"))
        WaitForRun("myProcess_FileEvents")
        WaitForRun("myProcess_SQLEvents")
        Assert.Contains(" /FILE", RunnerLog())
        Assert.Contains(" /SQL", RunnerLog())
        Tick()
        Assert.False(Field("myProcess_FileEvents_InUse"))
        Assert.False(Field("myProcess_SQLEvents_InUse"))
    End Sub

    ' At or above the default delay (10 minutes) a file/SQL run waits half its interval.
    <Theory>
    <InlineData(10, True)>
    <InlineData(9, False)>
    Public Sub FileAndSQLIntervalIsHalvedFromTheDefaultDelayOn(ByVal intMinutes As Integer, ByVal bStarts As Boolean)
        StartWith(strWatch, 0, intMinutes)
        ' Marks the last file/SQL check as 6 minutes ago. With 10 minutes the wait is halved to 5,
        ' and 6 > 5 starts a run. With 9 minutes the full 9 applies, and 6 < 9 starts none.
        GetType(jnServiceReportRunnerEventServer).GetField("dtLastTimeFilesSQLChecked", AllMembers).SetValue(oService, Now.AddMinutes(-6))
        Tick()
        Assert.Equal(bStarts, Field("myProcess_FileEvents_InUse"))
        ' In a single-line If, both waits come under the condition, so they happen only when runs
        ' were started.
        If bStarts Then WaitForRun("myProcess_FileEvents") : WaitForRun("myProcess_SQLEvents")
    End Sub

    ' A request file without an extension is dispatched here: the dispatch extension is a hidden
    ' table value, empty in stubs/HiddenTables.vb. The failed start is released after 30 s.
    <Fact>
    Public Sub ARequestWhoseRunnerCannotStartFreesItsSlotAndTheCycleEnds()
        ' The copy exists while OnStart reads the ini and is deleted before the tick, so the start
        ' only fails when the request is dispatched.
        Dim strRunner As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "removed.exe")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jnReportRunner.exe"), strRunner, True)
        StartWith(strWatch, 0, 0, "removed.exe")
        IO.File.Delete(strRunner)
        ' An empty request file with no extension in the watch folder.
        IO.File.WriteAllText(IO.Path.Combine(strWatch, "job"), "")
        Tick()
        ' After the failed start, the slot flag and its process name are both cleared and the
        ' timer runs again.
        Assert.False(Field("myProcess_1_InUse"))
        Assert.Equal("", Field("strProcess1"))
        Assert.True(DirectCast(Field("mvTimer"), Timers.Timer).Enabled)
    End Sub

    <Fact>
    Public Sub IniReadingTakesTheKeyFromItsOwnSectionOnly()
        Dim strFile As String = IO.Path.Combine(strWatch, "t.ini")
        ' Includes a wrong section, a commented-out line, and a key in different case padded with
        ' spaces.
        IO.File.WriteAllText(strFile, "[Other]" & vbLf & "MaxBatchProcesses=9" & vbLf & "[reportrunnerserver]" & vbLf & "; MaxBatchProcesses=7" & vbLf & " maxbatchprocesses = 4 " & vbLf)
        Dim oRead As MethodInfo = GetType(jnServiceReportRunnerEventServer).GetMethod("GetConfigurationSettingString", AllMembers)
        ' The method is Shared, so it is invoked with no target; the arguments are file, section,
        ' key and default. The section and key match regardless of case, the value is trimmed, and
        ' the other section and the comment are ignored.
        Assert.Equal("4", oRead.Invoke(Nothing, {strFile, "ReportRunnerServer", "MaxBatchProcesses", ""}))
        Assert.Equal("", oRead.Invoke(Nothing, {strFile, "ReportRunnerServer", "MinutesMailCheck", ""}))
        ' A missing key and a missing file both give back the default.
        Assert.Equal("", oRead.Invoke(Nothing, {strFile & ".missing", "ReportRunnerServer", "MaxBatchProcesses", ""}))
    End Sub

End Class
