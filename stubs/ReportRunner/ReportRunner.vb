' STAND-IN for the Report Runner executable, which renders the reports and is not part of these
' sources. It only appends its command line to jnReportRunner.log beside it and exits with 0.
Module ReportRunner
    Function Main(ByVal args() As String) As Integer
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jnReportRunner.log"),
                              Date.Now.ToString("s") & " " & String.Join(" ", args) & Environment.NewLine)
        Return 0
    End Function
End Module
