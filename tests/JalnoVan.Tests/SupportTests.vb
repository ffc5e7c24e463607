Imports System.IO
Imports JalnoVan.My

Public Class SupportTests
    <Fact>
    Sub SupportLabelTracesTheConfiguredAddress()
        ' The program names it with a backslash, which Mono maps under MONO_IOMAP=all.
        Dim winMtr = Path.GetDirectoryName(GetType(frmConnect).Assembly.Location) & "\WinMTR.exe"
        Dim started As String = Nothing
        Ui.Run(Sub()
                   Dim frm = MyProject.Forms.frmConnect
                   frm.Show()
                   Ui.Raise(frm.Label5, "OnClick")
               End Sub)
        ' Clicking Label5 starts WinMTR in its own process, so the test polls /proc for up to 10
        ' seconds for a command line naming it.
        Dim until = DateTime.Now.AddSeconds(10)
        While started Is Nothing AndAlso DateTime.Now < until
            For Each proc In Directory.GetDirectories("/proc").Where(Function(d) IsNumeric(Path.GetFileName(d)))
                Try
                    ' Arguments in cmdline are NUL-separated and end with a NUL, hence the spaces
                    ' and the trailing space expected below; a process that exits mid-scan throws
                    ' IOException and is skipped.
                    Dim commandLine = File.ReadAllText(Path.Combine(proc, "cmdline")).Replace(ChrW(0), " ")
                    If commandLine.Contains(winMtr) Then started = commandLine
                Catch ex As IOException
                End Try
            Next
        End While
        Assert.NotNull(started)
        Assert.EndsWith(winMtr & " 127.0.0.1 ", started)
    End Sub
End Class
