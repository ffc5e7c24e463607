Imports System.IO
Imports JalnoVan.My

Public Class StartTests
    <Fact>
    Sub StartShowsConnectCentredAndClearsTemporaryFiles()
        Dim dir = Path.GetDirectoryName(GetType(frmInit).Assembly.Location)
        Dim tmpFile = Path.Combine(dir, ".tmp.start")
        ' An empty .tmp.start file beside the program must be gone once frmInit has started, which
        ' is checked after Ui.Run returns.
        File.WriteAllText(tmpFile, "")
        Ui.Run(Sub()
                   MyProject.Forms.frmInit.Show()
                   Dim frm = MyProject.Forms.frmConnect
                   Dim screen = System.Windows.Forms.Screen.FromRectangle(frm.Bounds).Bounds
                   Assert.True(frm.Visible)
                   ' The connect form must be centred on its screen: a 1920×1080 screen and a
                   ' 400×300 form give Left 760 and Top 390.
                   Assert.Equal(screen.X + CInt(screen.Width / 2) - CInt(frm.Width / 2), frm.Left)
                   Assert.Equal(screen.Y + CInt(screen.Height / 2) - CInt(frm.Height / 2), frm.Top)
               End Sub)
        Assert.False(File.Exists(tmpFile))
    End Sub
End Class
