' Helpers that fetch a URL's body as text, download a URL to a file and report success as a
' Boolean, and centre a form on the monitor that holds it.
Imports System.Runtime.InteropServices.Marshal
Imports System.Net
Imports System.Drawing
Imports System.IO

Module modPublic

    'devuelve el texto que se le envíe de una URL
    Function GetUrlText(ByVal url As String) As String

        ' Using disposes the response and the reader; failures from GetResponse are not caught
        ' here and reach the caller.
        Using response As HttpWebResponse = DirectCast(HttpWebRequest.Create(url).GetResponse, HttpWebResponse)
            Using reader As New StreamReader(response.GetResponseStream())
                Return reader.ReadToEnd()
            End Using
        End Using

    End Function

    'Centra un formulario en la actual resolución del monitor.
    Function centrarFrm(frm, Optional ByVal lockTop = False)
        Dim r As Rectangle = frm.Bounds
        Dim monitor = Screen.FromRectangle(r)
        Dim scrSize As Size = monitor.Bounds.Size
        Dim originX As Integer = monitor.Bounds.X
        Dim originY As Integer = monitor.Bounds.Y
        ' The / operator gives a Double, which is rounded when it is stored as an Integer.
        Dim fWidth As Integer = scrSize.Width / 2
        Dim fHeight As Integer = scrSize.Height / 2
        Dim cWidth As Integer = r.Width / 2
        Dim cHeight As Integer = r.Height / 2

        If lockTop Then
            ' Zeroing both vertical offsets puts the form at the monitor's top edge.
            fHeight = 0
            cHeight = 0
        End If

        ' For example, with a monitor at X=1920 and width 1920 and a form of width 800, the form
        ' goes to 1920+960-400=2480.
        frm.Location = New Point(originX + fWidth - cWidth, originY + fHeight - cHeight)
    End Function

    'Bajar archivo
    Function getUrlFile(ByVal url As String, ByVal dest As String) As Boolean
        Dim webClient As New System.Net.WebClient()

        Try
            webClient.DownloadFile(url, dest)
            Return True
        Catch ex As Exception
            ' Any exception gives False, and its cause is discarded.
            Return False
        End Try
    End Function


End Module
