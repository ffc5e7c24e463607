Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program's forms call each other through their default instances (My.Forms), which
' belong to the thread that made them: every test runs its steps on this one UI thread.
Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly uiThread As Thread = StartThread()

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each action In work.GetConsumingEnumerable()
                                    action()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Sub Run(action As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Runs action, closing each message box it shows (Mono's MessageBoxForm); returns their texts.
    Function MessagesOf(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using watch As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler watch.Tick, Sub()
                                       For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                           texts.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                           box.Close()
                                       Next
                                   End Sub
            watch.Start()
            action()
        End Using
        Return texts
    End Function

    ' Lets the message loop run for the given time, timers included.
    Sub Pump(milliseconds As Integer)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ' Raises a control's event as the mouse would, through its protected On method.
    Sub Raise(target As Control, onMethod As String)
        GetType(Control).GetMethod(onMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ' Hands a window message to the control's WndProc; returns the message's Result.
    Function Send(target As Control, msg As Integer) As IntPtr
        Dim args() As Object = {Message.Create(target.Handle, msg, IntPtr.Zero, IntPtr.Zero)}
        target.GetType().GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, args)
        Return CType(args(0), Message).Result
    End Function
End Module

' The stand-in VDI server of stubs/, started once for the tests that sign in.
Module StandIns
    Public ReadOnly Updates As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "JalnoVan.Tests.updates")).FullName
    Private started As Boolean

    Sub StartServer()
        If started Then Return
        started = True
        Dim dir = IO.Path.GetDirectoryName(GetType(StandIns).Assembly.Location)
        VdiServer.VdiServer.Start(IO.Path.Combine(dir, "JalnoVan.exe.config"), IO.Path.Combine(dir, "users.txt"), Updates)
    End Sub

    ' A server at url that answers one request with text, then is gone.
    Sub AnswerOnce(url As String, text As String)
        Dim server As New Net.HttpListener
        server.Prefixes.Add(url)
        server.Start()
        Tasks.Task.Run(Sub()
                           Dim context = server.GetContext()
                           Dim body = System.Text.Encoding.UTF8.GetBytes(text)
                           context.Response.ContentLength64 = body.Length
                           context.Response.OutputStream.Write(body, 0, body.Length)
                           context.Response.Close()
                           server.Stop()
                       End Sub)
    End Sub

    ' Signs in through frmConnect's button, as a user does; returns the message boxes' texts.
    Function SignIn(login As String, password As String) As List(Of String)
        StartServer()
        Dim frm = JalnoVan.My.MyProject.Forms.frmConnect
        frm.Show()
        frm.chkRecordar.Checked = False
        frm.txtLogin.Text = login
        frm.txtPass.Text = password
        Return Ui.MessagesOf(Sub() frm.btnConectar.PerformClick())
    End Function
End Module
