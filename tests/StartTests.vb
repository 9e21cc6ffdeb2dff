''' <summary>
''' Checks what frmMain shows at launch for a prepared INI, and how its exit prompt decides whether
''' it closes. Both tests run through WithMain, which writes the INI before frmMain is created.
''' </summary>
Public Class StartTests

    <Fact>
    Sub ShowsFiveChannelRowsFromTheIni()
        Dim folder As String = NewFolder("a1.txt", "a2.txt")
        ' Section [ch3] and key enable are lower case, so the INI names must match without regard
        ' to case. CH2 has no SaveTo, and channels 4 and 5 have no section at all.
        WithMain("[CH1]" & vbLf & "Enable=1" & vbLf & "Label=Alpha" & vbLf & "AtomUrl=http://localhost:1/feed/a" & vbLf & "SaveTo=" & folder & vbLf &
                 "[CH2]" & vbLf & "Enable=0" & vbLf & "Label=Beta" & vbLf & "AtomUrl=http://localhost:1/feed/b" & vbLf &
                 "[ch3]" & vbLf & "enable=1" & vbLf & "AtomUrl=http://localhost:1/feed/c" & vbLf & "SaveTo=" & folder & "-missing" & vbLf,
                 Sub(main)
                     Assert.Equal(5, main.dgvChannelStatus.Rows.Count)
                     Assert.Equal({"Alpha", "Ready To Download", "2 files in this folder"}, {Cell(main, 1, 1), Cell(main, 2, 1), Cell(main, 4, 1)})
                     Assert.Equal({"Beta", "Disabled", ""}, {Cell(main, 1, 2), Cell(main, 2, 2), Cell(main, 4, 2)})
                     Assert.Equal({"Download 3", "Disabled", "Device not ready!"}, {Cell(main, 1, 3), Cell(main, 2, 3), Cell(main, 4, 3)})
                     ' Channel 4 has no section, so its label and SaveTo fall back to the same
                     ' defaults the dialogs use.
                     Assert.Equal({"Download 4", "Not Modified", Application.StartupPath & "\from_WIS-VALVABEX"}, {Cell(main, 1, 4), Cell(main, 2, 4), Cell(main, 3, 4)})
                     ' The tmp folder under the startup path, where the portal address file is
                     ' read from, exists once frmMain is shown.
                     Assert.True(Directory.Exists(Path.Combine(Application.StartupPath, "tmp")))
                     Assert.True(main.btnSubscribe.Enabled And Not main.btnUnsubscribe.Enabled)
                 End Sub)
    End Sub

    <Fact>
    Sub ExitAsksAndOnlyYesEnds()
        WithMain("", Sub(main)
                         Dim prompt As String = Nothing
                         OnNextDialog(Sub(box)
                                          prompt = MessageText(box)
                                          ' Answering No must cancel the exit, leaving frmMain
                                          ' shown and not disposed.
                                          box.DialogResult = DialogResult.No
                                      End Sub)
                         main.mnuFileExit.PerformClick()
                         Assert.Equal("Do you really want to exit '" & main.Text & "' ?", prompt)
                         Assert.True(main.Visible And Not main.IsDisposed)

                         OnNextDialog(Sub(box) box.DialogResult = DialogResult.Yes)
                         ' Closing directly asks the same question, and answering Yes lets frmMain
                         ' be disposed.
                         main.Close()
                         Assert.True(main.IsDisposed)
                     End Sub)
    End Sub

End Class
