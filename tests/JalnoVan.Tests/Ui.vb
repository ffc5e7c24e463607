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
End Module

' The stand-in VDI server of stubs/, started once for the tests that sign in.
Module StandIns
    Private started As Boolean

    Sub StartServer()
        If started Then Return
        started = True
        Dim dir = IO.Path.GetDirectoryName(GetType(StandIns).Assembly.Location)
        VdiServer.VdiServer.Start(IO.Path.Combine(dir, "JalnoVan.exe.config"), IO.Path.Combine(dir, "users.txt"))
    End Sub
End Module
