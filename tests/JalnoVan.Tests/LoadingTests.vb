Imports JalnoVan.My

Public Class LoadingTests
    <Fact>
    Sub LoadingShowsTheConnectingGif()
        Ui.Run(Sub()
                   Dim frm = MyProject.Forms.frmLoading
                   frm.Show()
                   ' DoEvents and Refresh let the pending navigation and document write finish
                   ' before DocumentText is read; the GIF must be embedded inline as a base64 data
                   ' URI.
                   Application.DoEvents()
                   frm.Refresh()
                   Assert.Contains("data:image/gif;base64," & Convert.ToBase64String(JalnoVan.My.Resources.connecting_gif), frm.WebBrowser1.DocumentText)
                   frm.Close()
               End Sub)
    End Sub
End Class
