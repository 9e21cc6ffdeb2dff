Imports System.Threading

' Drives Subscribe, the 30-second repeat and Unsubscribe against the portal server in stubs/.
' "http://localhost:8765/" is 22 characters, so with four-letter channel names the "o" of /o/
' is the 28th character of a file's URL.
Public Class SubscribeTests

    ''' <summary>
    ''' One data folder serves every test in the class, and each test adds its own feed folder under
    ''' it.
    ''' </summary>
    Shared ReadOnly Data As String = NewFolder()

    Shared Sub New()
        ' The constructor starts the server once, before the first test. It listens on port 8765
        ' with account user and password secret, on a background thread that lasts for the test
        ' process's life.
        Dim server As New Thread(Sub() PortalServer.Main({"8765", Data, "user", "secret"})) With {.IsBackground = True}
        server.Start()
    End Sub

    Shared Function Channel(ByVal number As Integer, ByVal atomUrl As String, ByVal saveTo As String) As String
        ' Each channel is enabled. A caller can append further keys such as AutoDelete after the
        ' returned text, and they land in this section because it comes last.
        Return "[CH" & number & "]" & vbLf & "Enable=1" & vbLf & "AtomUrl=" & atomUrl & vbLf & "SaveTo=" & saveTo & vbLf
    End Function

    <Fact>
    Sub SubscribeDownloadsRepeatsSkipsKnownFilesPrunesAndUnsubscribes()
        Dim server As String = Path.Combine(Data, "abcd")
        Directory.CreateDirectory(Path.Combine(server, "o"))
        ' a1.bin is in the feed's account part and needs credentials; b1.bin is in the open o
        ' folder.
        File.WriteAllText(Path.Combine(server, "a1.bin"), "account")
        File.WriteAllText(Path.Combine(server, "o", "b1.bin"), "open")
        Dim folder As String = NewFolder("old.txt", "recent.txt")
        Dim keep As String = NewFolder("old.txt")
        ' Both copies of old.txt are 49 hours old, past the default 48-hour limit. Only channel 1
        ' has AutoDelete, so only its copy should go, while recent.txt stays.
        File.SetLastWriteTime(Path.Combine(folder, "old.txt"), Now.AddHours(-49))
        File.SetLastWriteTime(Path.Combine(keep, "old.txt"), Now.AddHours(-49))

        WithMain("[Account]" & vbLf & "UserID=user" & vbLf & "Password=secret" & vbLf & Channel(1, "http://localhost:8765/feed/abcd", folder) & "AutoDelete=1" & vbLf &
                 Channel(2, "http://localhost:8765/feed/abcd", keep),
                 Sub(main)
                     main.btnSubscribe.PerformClick()
                     Assert.Equal("account", File.ReadAllText(Path.Combine(folder, "a1.bin")))
                     Assert.Equal("open", File.ReadAllText(Path.Combine(folder, "b1.bin")))
                     Assert.Empty(Directory.GetFiles(folder, "*.temp"))
                     Assert.False(File.Exists(Path.Combine(folder, "old.txt")))
                     Assert.True(File.Exists(Path.Combine(keep, "old.txt")))
                     ' The three files are a1.bin, b1.bin and recent.txt.
                     Assert.Equal({"Done and waiting for next process...", "3 files in this folder"}, {Cell(main, 2, 1), Cell(main, 4, 1)})
                     Assert.True(main.Timer1.Enabled And Not main.btnSubscribe.Enabled And main.mnuFileUnsubscribe.Enabled)

                     ' Timer1 starts the next pass 30 seconds later; only the new file is fetched.
                     File.WriteAllText(Path.Combine(folder, "a1.bin"), "kept")
                     ' Adding a2.bin changes the feed's list and so its ETag, which makes the next
                     ' pass fetch the list again.
                     File.WriteAllText(Path.Combine(server, "a2.bin"), "added")
                     ' 45 seconds covers the 30-second timer plus the download.
                     Assert.True(WaitFor(Function() File.Exists(Path.Combine(folder, "a2.bin")), 45))
                     Assert.True(WaitFor(Function() Cell(main, 4, 1) = "4 files in this folder", 5))
                     ' a1.bin was rewritten locally, so finding kept shows that an existing file
                     ' isn't downloaded again.
                     Assert.Equal("kept", File.ReadAllText(Path.Combine(folder, "a1.bin")))

                     main.mnuFileUnsubscribe.PerformClick()
                     ' Unsubscribing stops Timer1 and swaps which subscribe and unsubscribe
                     ' controls are enabled.
                     Assert.True(main.btnSubscribe.Enabled And main.mnuFileSubscribe.Enabled)
                     Assert.False(main.btnUnsubscribe.Enabled Or main.mnuFileUnsubscribe.Enabled Or main.Timer1.Enabled)

                     ' Nothing changed on the server: the feed answers 304 to the kept ETag.
                     main.mnuFileSubscribe.PerformClick()
                     Assert.Equal("No file to download", Cell(main, 2, 1))
                     main.btnUnsubscribe.PerformClick()
                 End Sub)
    End Sub

    <Fact>
    Sub SlashAStartsSubscribingAtLaunch()
        Dim server As String = Path.Combine(Data, "auto")
        Directory.CreateDirectory(Path.Combine(server, "o"))
        File.WriteAllText(Path.Combine(server, "o", "c1.bin"), "open")
        Dim folder As String = NewFolder()
        Dim exe As String = GetType(frmMain).Assembly.Location
        ' The INI is written beside the program's assembly, which the launched process uses as its
        ' startup path.
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(exe), "Subscription_Manager.ini"), Channel(1, "http://localhost:8765/feed/auto", folder))

        ' /a is the only argument and nothing is clicked, so the file appearing shows that
        ' subscribing started at launch.
        Using program As Process = Process.Start("mono", """" & exe & """ /a")
            Try
                Assert.True(SpinWait.SpinUntil(Function() File.Exists(Path.Combine(folder, "c1.bin")), 30000))
            Finally
                ' Killing the program in Finally keeps it from outliving a failed assertion.
                program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Sub FeedErrorsShowTheirMessagesAFailedFileIsNotKeptAndARefusedConnectionStops()
        Dim folder As String = NewFolder()
        Dim failed As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(Data, "fail"))
        File.WriteAllText(Path.Combine(Data, "fail", "f1.bin"), "account")
        ' Channel 1's feed folder doesn't exist (404) and channel 2 points at an account file.
        ' Channel 3's feed lists an account file while the INI has no account, and channel 4's
        ' port refuses connections.
        WithMain(Channel(1, "http://localhost:8765/feed/none", folder) & Channel(2, "http://localhost:8765/abcd/a1.bin", folder) &
                 Channel(3, "http://localhost:8765/feed/fail", failed) & Channel(4, "http://localhost:1/feed/abcd", folder),
                 Sub(main)
                     Dim messages As New List(Of String)
                     Dim answer As Action(Of Form) = Nothing
                     ' The handler queues itself again until three messages are recorded, so each
                     ' message box in turn is read and closed.
                     answer = Sub(box)
                                  messages.Add(MessageText(box))
                                  If messages.Count < 3 Then OnNextDialog(answer)
                                  box.Close()
                              End Sub
                     OnNextDialog(answer)
                     main.btnSubscribe.PerformClick()
                     ' The messages come in channel order for channels 1, 2 and 4; channel 3's
                     ' failing file adds none between them.
                     Assert.Equal({"Check atomURL of Channel 1", "Check your account information.", "Check your Internet Connection or Proxy setting."}, messages)
                     Assert.True(main.btnSubscribe.Enabled)
                     ' The refused connection stops the repeat, so Timer1 ends up disabled and
                     ' Subscribe is enabled again.
                     Assert.True(WaitFor(Function() Not main.Timer1.Enabled, 3))
                     ' Without an account the file answers 401: neither its name nor ".temp" stays.
                     Assert.True(WaitFor(Function() Directory.GetFiles(failed).Length = 0, 5))
                 End Sub)
    End Sub

End Class
