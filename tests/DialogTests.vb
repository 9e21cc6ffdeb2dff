''' <summary>
''' Exercises the Options, Download Channels, Delete Data Files and About dialogs through frmMain's
''' menu items. Each test queues an answer with OnNextDialog before the click that opens the modal
''' dialog. The tests check what a dialog showed from the prepared INI and compare the INI file's
''' text after OK and after Cancel.
''' </summary>
Public Class DialogTests

    <Fact>
    Sub OptionOkSavesTheAccountAndProxyAndCancelSavesNothing()
        ' CH1 is enabled so that Subscribe has work to do and reaches the saved proxy later in
        ' this test.
        WithMain("[Account]" & vbLf & "UserID=old" & vbLf & "[CH1]" & vbLf & "Enable=1" & vbLf & "AtomUrl=http://portal.example/feed/none" & vbLf & "SaveTo=" & NewFolder() & vbLf,
                 Sub(main)
                     Dim shown As String = Nothing
                     ' The answer must be queued before PerformClick, since ShowDialog blocks
                     ' until the timer finds the dialog and closes it.
                     OnNextDialog(Sub(f)
                                      Dim dialog As frmOption = f
                                      shown = dialog.txtUserID.Text
                                      dialog.txtUserID.Text = "user"
                                      dialog.txtPassword.Text = "secret"
                                      dialog.chkUseProxyServer.Checked = True
                                      dialog.txtProxyServer.Text = "http://localhost:1"
                                      dialog.btnOK.PerformClick()
                                  End Sub)
                     main.mnuToolsOption.PerformClick()
                     Assert.Equal("old", shown)
                     Dim saved As String = File.ReadAllText(IniPath)
                     ' Carriage returns are stripped because WriteAllLines ends lines with the
                     ' platform's newline. The trailing line feed makes sure the key holds exactly
                     ' user.
                     Assert.Contains("UserID=user" & vbLf, saved.Replace(vbCr, ""))
                     Assert.Contains("Password=secret", saved)
                     ' No Proxy section existed, so its keys are appended as a new section at the
                     ' end of the file, in the order OK writes them.
                     Assert.Contains("[Proxy]" & vbLf & "UseProxyServer=1" & vbLf & "ProxyServer=http://localhost:1", saved.Replace(vbCr, ""))

                     OnNextDialog(Sub(f)
                                      CType(f, frmOption).txtUserID.Text = "other"
                                      CType(f, frmOption).btnCancel.PerformClick()
                                  End Sub)
                     main.mnuToolsOption.PerformClick()
                     ' Cancel must leave the file exactly as OK left it, even though the user ID
                     ' box was changed.
                     Assert.Equal(saved, File.ReadAllText(IniPath))

                     ' The next pass goes through the saved proxy, which refuses the connection; without it
                     ' the feed's host name would not resolve, which shows no message.
                     Dim message As String = Nothing
                     OnNextDialog(Sub(box)
                                      message = MessageText(box)
                                      box.Close()
                                  End Sub)
                     main.btnSubscribe.PerformClick()
                     Assert.Equal("Check your Internet Connection or Proxy setting.", message)
                 End Sub)
    End Sub

    <Fact>
    Sub DownloadSettingsOkRebuildsTheGridAndThePortalButtonTakesTheFeedAddress()
        Dim folder As String = NewFolder("a1.txt")
        WithMain("", Sub(main)
                         OnNextDialog(Sub(f)
                                          Dim dialog As frmDownloadChannels = f
                                          ' Grid indexers take column then row, so (1, 1) is
                                          ' channel 2's label and (5, 1) its hours. With an empty
                                          ' INI these are the defaults.
                                          Assert.Equal({"Download 2", "48"}, {CStr(dialog.dgvChannels(1, 1).Value), CStr(dialog.dgvChannels(5, 1).Value)})
                                          dialog.dgvChannels(0, 1).Value = True
                                          dialog.dgvChannels(1, 1).Value = "Gamma"
                                          dialog.dgvChannels(2, 1).Value = "http://localhost:8765/feed/none"
                                          dialog.dgvChannels(3, 1).Value = folder
                                          dialog.dgvChannels(4, 1).Value = True
                                          dialog.btnOK.PerformClick()
                                      End Sub)
                         main.mnuToolsDownloadChannels.PerformClick()
                         ' After the dialog closes, frmMain's status grid shows channel 2's new
                         ' label, a ready status and the count of the folder's one file.
                         Assert.Equal({"Gamma", "Ready To Download", "1 files in this folder"}, {Cell(main, 1, 2), Cell(main, 2, 2), Cell(main, 4, 2)})
                         Assert.Contains("AutoDelete=1", File.ReadAllText(IniPath))

                         ' The file is written beforehand, so even a cancelled browser leaves an
                         ' address for btnPortal_Click to read.
                         File.WriteAllText(Path.Combine(Application.StartupPath, "tmp", "atomURL.txt"), "http://localhost:8765/feed/from-portal")
                         Dim taken As String = Nothing
                         OnNextDialog(Sub(f)
                                          Dim dialog As frmDownloadChannels = f
                                          ' Row 3 is channel 4, and selecting a cell there makes
                                          ' it the current row that btnPortal_Click writes into.
                                          dialog.dgvChannels.CurrentCell = dialog.dgvChannels(0, 3)
                                          OnNextDialog(Sub(browser) CType(browser, frmWebBrowser).btnCancel.PerformClick())
                                          dialog.btnPortal.PerformClick()
                                          taken = CStr(dialog.dgvChannels(2, 3).Value)
                                          dialog.btnCancel.PerformClick()
                                      End Sub)
                         main.mnuToolsDownloadChannels.PerformClick()
                         Assert.Equal("http://localhost:8765/feed/from-portal", taken)
                         ' The address reached only the grid, and Cancel discarded it.
                         Assert.DoesNotContain("from-portal", File.ReadAllText(IniPath))
                     End Sub)
    End Sub

    <Fact>
    Sub DeleteDataFilesEmptiesTheTickedChannelOnYesOnly()
        Dim first As String = NewFolder("a1.txt", "a2.txt")
        Dim second As String = NewFolder("b1.txt")
        WithMain("[CH1]" & vbLf & "Enable=1" & vbLf & "AtomUrl=http://localhost:1/feed/a" & vbLf & "SaveTo=" & first & vbLf &
                 "[CH2]" & vbLf & "Enable=1" & vbLf & "AtomUrl=http://localhost:1/feed/b" & vbLf & "SaveTo=" & second & vbLf,
                 Sub(main)
                     For Each answer In {DialogResult.No, DialogResult.Yes}
                         OnNextDialog(Sub(f)
                                          Dim dialog As frmDeleteDataFiles = f
                                          ' Item 0 is channel 1, whose folder holds two files;
                                          ' channel 2 stays unticked.
                                          dialog.clbChannels.SetItemChecked(0, True)
                                          ' The timer answers the confirmation box. On No the
                                          ' delete dialog stays open, so the test cancels it
                                          ' itself.
                                          OnNextDialog(Sub(box) box.DialogResult = answer)
                                          dialog.btnDelete.PerformClick()
                                          If answer = DialogResult.No Then dialog.btnCancel.PerformClick()
                                      End Sub)
                         main.mnuToolsDeleteDataFiles.PerformClick()
                         ' After No both files remain; after Yes the folder is empty.
                         Assert.Equal(If(answer = DialogResult.No, 2, 0), Directory.GetFiles(first).Length)
                     Next
                     ' frmMain's status grid shows the emptied folder once the dialog has closed.
                     Assert.Equal("0 files in this folder", Cell(main, 4, 1))
                     Assert.Equal(1, Directory.GetFiles(second).Length)
                 End Sub)
    End Sub

    <Fact>
    Sub AboutShowsTheTitleAndVersion()
        WithMain("", Sub(main)
                         Dim shown As String() = Nothing
                         OnNextDialog(Sub(f)
                                          shown = {CType(f, frmAbout).lblTitle.Text, CType(f, frmAbout).lblVersion.Text}
                                          CType(f, frmAbout).btnOK.PerformClick()
                                      End Sub)
                         main.mnuHelpAbout.PerformClick()
                         ' The About title must match frmMain's caption, and the version comes
                         ' from the same assembly.
                         Assert.Equal({main.Text, "Version " & GetType(frmMain).Assembly.GetName().Version.ToString}, shown)
                     End Sub)
    End Sub

End Class
