' STAND-IN for the Report Runner executable, which renders the reports and is not part of these
' sources. It only appends its command line to jnReportRunner.log beside it and exits with 0. Runs
' started together take turns at the log through a lock file.
Module ReportRunner
    Function Main(ByVal args() As String) As Integer
        Dim strLog As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jnReportRunner.log")
        While True
            Try
                Using oLock As New IO.FileStream(strLog & ".lock", IO.FileMode.CreateNew, IO.FileAccess.Write, IO.FileShare.None, 1, IO.FileOptions.DeleteOnClose)
                    IO.File.AppendAllText(strLog, Date.Now.ToString("s") & " " & String.Join(" ", args) & Environment.NewLine)
                End Using
                Return 0
            Catch ex As IO.IOException
                Threading.Thread.Sleep(20)
            End Try
        End While
    End Function
End Module
