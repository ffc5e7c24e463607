Imports System.Diagnostics
Imports System.IO
Imports JalnoVan.My

Public Class UpdateTests
    <Fact>
    Sub InstallWritesTheEmbeddedFiles()
        Dim dir = Path.GetDirectoryName(GetType(frmInit).Assembly.Location)
        Dim target = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "JalnoVan.Tests.install")).FullName
        Dim names = {"AxInterop.MSTSCLib.dll", "Interop.MSTSCLib.dll", "WinMTR.exe"}
        Ui.Run(Sub()
                   For num = 0 To 2
                       MyProject.Forms.frmInit.copiarArchivo(num, target)
                   Next
               End Sub)
        For Each name In names
            Assert.Equal(File.ReadAllBytes(Path.Combine(dir, name)), File.ReadAllBytes(Path.Combine(target, name)))
        Next
    End Sub

    <Fact>
    Sub UpdateServerAnswersSizesAndServesFiles()
        StandIns.StartServer()
        Dim served = New Byte(1233) {}
        Call New Random(7).NextBytes(served)
        File.WriteAllBytes(Path.Combine(StandIns.Updates, "JalnoVan.exe"), served)
        Assert.Equal("1234", GetUrlText(MySettings.Default.UpdateUrl & "?api&filesize=JalnoVan.exe"))
        Assert.Contains("error", GetUrlText(MySettings.Default.UpdateUrl & "?api&filesize=Otro.exe"))

        Dim downloaded = Path.Combine(StandIns.Updates, ".tmp.download")
        Assert.True(getUrlFile(MySettings.Default.UpdateUrl & "download/JalnoVan.exe", downloaded))
        Assert.Equal(served, File.ReadAllBytes(downloaded))
        Assert.False(getUrlFile(MySettings.Default.UpdateUrl & "download/Otro.exe", downloaded))
    End Sub

    ' correrCompilado ends its process, so this runs it in one of its own (UpdateRun), from a
    ' folder that holds a copy of the program, as a user starts it there, with an update server
    ' that answers the size check once and then is gone.
    <Fact>
    Sub FailedDownloadContinuesToInstall()
        Const url = "http://127.0.0.1:18081/"
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "JalnoVan.Tests." & Guid.NewGuid().ToString("N"))).FullName
        File.Copy(GetType(frmInit).Assembly.Location, Path.Combine(folder, "JalnoVan.exe"))
        StandIns.AnswerOnce(url, "1")
        Dim run = Process.Start(New ProcessStartInfo("mono", """" & GetType(UpdateRun).Assembly.Location & """ " & url) With {
            .WorkingDirectory = folder, .UseShellExecute = False})
        Assert.True(run.WaitForExit(30000))
        ' It goes on to install into runPath, a folder under the working folder as Mono maps it.
        Assert.True(File.Exists(Path.Combine(folder, "C:/Users/Public/Libraries/JALVIRO/GarnorenVDI/JalnoVan.exe")))
    End Sub
End Class

' The update tests' own process: sets the UpdateUrl setting to its argument and runs
' correrCompilado, closing its message boxes.
Module UpdateRun
    <STAThread>
    Sub Main(args As String())
        MySettings.Default("UpdateUrl") = args(0)
        Ui.MessagesOf(Sub() MyProject.Forms.frmInit.correrCompilado())
    End Sub
End Module
