''' <summary>
''' Shows the animated connecting GIF on black by writing a small HTML page into a WebBrowser, with
''' the GIF resource embedded as a base64 data URI; tmrRefresh repaints the form on each tick.
''' </summary>
Public Class frmLoading

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub

    Private Sub frmLoading_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim imgString As String = Convert.ToBase64String(My.Resources.connecting_gif)
        Dim html As String = "<html><body style='background-color:black'><center><img style='margin-top:50px' src=""data:image/gif;base64," & imgString & """ /></center></body></html>"
        ' Loading about:blank first gives the control a Document to write the page into.
        WebBrowser1.Navigate("about:blank")
        WebBrowser1.Document.Write(html)
    End Sub


    Private Sub tmrRefresh_Tick(sender As Object, e As EventArgs) Handles tmrRefresh.Tick
        Me.Refresh()
    End Sub
End Class
