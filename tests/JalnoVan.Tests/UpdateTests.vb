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
End Class
