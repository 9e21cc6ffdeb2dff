Imports System.Reflection
Imports System.Threading

' Drives the program as its user does: the INI beside the test host, frmMain shown on the UI
' thread, its controls clicked, and each modal dialog answered from a timer.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Driver

    Public ReadOnly IniPath As String = Path.Combine(Application.StartupPath, "Subscription_Manager.ini")

    ' All tests share one STA thread, as the program has one: Mono's WinForms posts async
    ' completions to the first thread that used them.
    Private ReadOnly Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private ReadOnly UIThread As Thread = StartUIThread()

    Private Function StartUIThread() As Thread
        Dim thread As New Thread(Sub()
                                     For Each job In Work.GetConsumingEnumerable()
                                         job()
                                     Next
                                 End Sub) With {.IsBackground = True}
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Return thread
    End Function

    ' Runs test on the UI thread with frmMain shown over the given INI, then closes it.
    Sub WithMain(ByVal ini As String, ByVal test As Action(Of frmMain))
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        Work.Add(Sub()
                     Try
                         File.WriteAllText(IniPath, ini)
                         Dim main As New frmMain
                         main.Show()
                         Try
                             test(main)
                         Finally
                             If Not main.IsDisposed Then
                                 OnNextDialog(Sub(f) f.DialogResult = DialogResult.Yes)
                                 main.Close()
                             End If
                             ' This takes the quit message that closing frmMain posts.
                             Application.DoEvents()
                         End Try
                     Catch ex As Exception
                         failure = ex
                     End Try
                     done.Set()
                 End Sub)
        done.WaitOne()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ' Hands the next modal form of this thread (a dialog or a message box) to answer once shown.
    Sub OnNextDialog(ByVal answer As Action(Of Form))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal And f.Visible)
                                   If dialog IsNot Nothing Then
                                       timer.Stop()
                                       answer(dialog)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    ' The text of a Mono message box, which paints it rather than holding it in a control.
    Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    Function Cell(ByVal main As frmMain, ByVal column As Integer, ByVal channel As Integer) As String
        Return CStr(main.dgvChannelStatus(column, channel - 1).Value)
    End Function

    ' Pumps the window's messages until condition holds or the seconds pass.
    Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition() Or Now > until
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        Return condition()
    End Function

    Function NewFolder(ParamArray files() As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        For Each name In files
            File.WriteAllText(Path.Combine(folder, name), name)
        Next
        Return folder
    End Function

End Module
