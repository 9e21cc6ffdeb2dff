' Polls up to five configured channels for lists of files and downloads each listed file into that
' channel's folder, with settings read from an INI file beside the program. StartSubscribe runs
' MakeDownloadList, then DownloadFromWis, then DeleteOldFiles for each ready channel. These steps
' pass data through a per-channel list file in the tmp folder and through the recCH_INFO array.
' blnSubscribe is the shared run flag: each step checks it, so StopSubscribe or CancelDownload
' ends a cycle between steps or between files. Timer1 starts the next cycle 30 seconds after one
' finishes, and the grid shows each channel's status through row CH - 1.
Imports System.Net
Imports System.IO
Imports System.ComponentModel

Public Class frmMain

    ''' <summary>
    ''' Holds the list files downloadfile_chN.txt, one per channel; frmMain_Load creates the folder
    ''' if it is absent.
    ''' </summary>
    Private strTmpPath As String = Application.StartupPath & "\tmp"

    ''' <summary>
    ''' One record per channel. Enable and AutoDelete are 0/1 flags from the INI file. Status is set
    ''' only by UpdateDownloadChannelsStatusPanel (1 ready, -1 disabled, -2 no URL), and only
    ''' channels with Status 1 are processed. ETag is kept in memory only, and ReadIniFile never
    ''' assigns it.
    ''' </summary>
    Private Structure CH_INFO
        Public Enable As Integer
        Public Label As String
        Public AtomUrl As String
        Public SaveTo As String
        Public ETag As String
        Public Status As Integer
        Public AutoDelete As Integer
        Public AutoDeleteHours As Integer
    End Structure

    ''' <summary>
    ''' Set when a cycle ends and compared against Now on every Timer1 tick.
    ''' </summary>
    Dim dtmNextProcessTime As Date
    ''' <summary>
    ''' True from StartSubscribe until StopSubscribe or CancelDownload; every download stage returns
    ''' early when it is False.
    ''' </summary>
    Dim blnSubscribe As Boolean

    Dim strUserID As String
    Dim strPassword As String
    Dim intUseProxyServer As Integer
    Dim strProxyServer As String

    ''' <summary>
    ''' Indexes run 0 to 6, but only 1 to 5 are used, so the channel number is the index and grid
    ''' row CH - 1 belongs to channel CH.
    ''' </summary>
    Dim recCH_INFO(6) As CH_INFO

    ''' <summary>
    ''' Declared WithEvents, so downloadClient_DownloadFileCompleted is wired through its Handles
    ''' clause; one client serves all channels, which allows only one transfer at a time.
    ''' </summary>
    Private WithEvents downloadClient As New WebClient

    ''' <summary>
    ''' Settings may not change during a subscription, so Yes stops it first; the INI file is
    ''' re-read afterwards so the fields match the file once the dialog closes.
    ''' </summary>
    Private Sub mnuToolsOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsOption.Click
        If blnSubscribe = True Then
            Dim result As DialogResult = MessageBox.Show("Cannot change setting during subscribing. Do you want to unsubscribe and show dialogue?", "Currently Subscribing", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button3)

            ' Only Yes gets past this check; No, or Cancel (the default button), leaves the
            ' subscription running and shows no dialog.
            If result = Windows.Forms.DialogResult.No Or result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub

            Else
                StopSubscribe()

            End If

        End If

        frmOption.ShowDialog()

        Call ReadIniFile()

    End Sub

    ''' <summary>
    ''' Same guard as the Options menu; the grid is also rebuilt, because channel statuses are
    ''' derived from the settings just re-read.
    ''' </summary>
    Private Sub mnuToolsDownloadChannels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsDownloadChannels.Click
        If blnSubscribe = True Then
            Dim result As DialogResult = MessageBox.Show("Cannot change setting during subscribing. Do you want to unsubscribe and show dialogue?", "Currently Subscribing", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button3)

            If result = Windows.Forms.DialogResult.No Or result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub

            Else
                StopSubscribe()

            End If

        End If

        frmDownloadChannels.ShowDialog()

        Call ReadIniFile()

        Call UpdateDownloadChannelsStatusPanel()

    End Sub

    ''' <summary>
    ''' Checks the framework, forces TLS 1.2, loads settings, ensures the working folders exist and
    ''' builds the grid before any subscription can start.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 確認するレジストリーキーの値を取得する
        Dim net_version = My.Computer.Registry.GetValue( _
    "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", _
    "Release", _
    Nothing)

        If net_version Is Nothing Then
            ' .NET Framework 4.0〜v4.5まではReleaseキー自体が存在しないので、nullの場合はエラー終了
            MessageBox.Show("Microsoft .NET framework 4.5 or higher is requierd." & vbCrLf _
                             & "(Available at Windows Update or Microsoft website)")
            Environment.Exit(0)
        End If

        ' If underneath OS does not support TLS1.2, change these lines ---------------
        ' Porbably windows 7 is not default setting to support tls1.2. So need to change.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        '-----------------------------------------------------------------------------

        Me.Show()
        ' Must run before UpdateDownloadChannelsStatusPanel, which derives every row from
        ' recCH_INFO.
        Call ReadIniFile()

        If Not My.Computer.FileSystem.DirectoryExists(strTmpPath) Then
            My.Computer.FileSystem.CreateDirectory(strTmpPath)
        End If
        ' This is the same folder ReadIniFile gives as the default SaveTo for any channel without
        ' one.
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\from_WIS-VALVABEX") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\from_WIS-VALVABEX")
        End If

        Call UpdateDownloadChannelsStatusPanel()

        mnuFileSubscribe.Enabled = True
        mnuFileUnsubscribe.Enabled = False
        btnSubscribe.Enabled = True
        btnUnsubscribe.Enabled = False

        lblStatusBar.Text = "To start downloading, click [Subscribe] button."

        ' Only the first argument is checked: "/a" or "/A" starts subscribing at once, with no
        ' click needed.
        If My.Application.CommandLineArgs.Count <> 0 Then

            If My.Application.CommandLineArgs(0) = "/a" Or My.Application.CommandLineArgs(0) = "/A" Then

                Call StartSubscribe()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reads the Account, Proxy and CH1 to CH5 sections of Subscription_Manager.ini. A missing key
    ''' or file yields the defaults: Enable 0, Label "Download N", empty URL, the default folder,
    ''' AutoDelete 0 and 48 hours. Status and ETag are left untouched.
    ''' </summary>
    Private Sub ReadIniFile()
        Dim strTemp As New System.Text.StringBuilder

        Dim strIniFilePath As String
        Dim strDefaultPath As String

        ' One builder is reused for every string, and its capacity is passed as the buffer size,
        ' so each value is cut to that length.
        strTemp.Capacity = 255

        strIniFilePath = Application.StartupPath & "\Subscription_Manager.ini"
        strDefaultPath = Application.StartupPath & "\from_WIS-VALVABEX"

        GetPrivateProfileString("Account", "UserID", "", strTemp, strTemp.Capacity, strIniFilePath)
        strUserID = strTemp.ToString

        GetPrivateProfileString("Account", "Password", "", strTemp, strTemp.Capacity, strIniFilePath)
        strPassword = strTemp.ToString

        intUseProxyServer = GetPrivateProfileInt("Proxy", "UseProxyServer", 0, strIniFilePath)

        GetPrivateProfileString("Proxy", "ProxyServer", "", strTemp, strTemp.Capacity, strIniFilePath)
        strProxyServer = strTemp.ToString

        ' Section CHi fills recCH_INFO(i), which keeps channel numbers equal to array indexes.
        For i = 1 To 5
            recCH_INFO(i).Enable = GetPrivateProfileInt("CH" & i, "Enable", 0, strIniFilePath)

            GetPrivateProfileString("CH" & i, "Label", "Download " & i, strTemp, strTemp.Capacity, strIniFilePath)
            recCH_INFO(i).Label = strTemp.ToString

            GetPrivateProfileString("CH" & i, "AtomUrl", "", strTemp, strTemp.Capacity, strIniFilePath)
            recCH_INFO(i).AtomUrl = strTemp.ToString

            GetPrivateProfileString("CH" & i, "SaveTo", strDefaultPath, strTemp, strTemp.Capacity, strIniFilePath)
            recCH_INFO(i).SaveTo = strTemp.ToString

            recCH_INFO(i).AutoDelete = GetPrivateProfileInt("CH" & i, "AutoDelete", 0, strIniFilePath)
            recCH_INFO(i).AutoDeleteHours = GetPrivateProfileInt("CH" & i, "AutoDeleteHours", 48, strIniFilePath)
        Next i

    End Sub

    ''' <summary>
    ''' Rebuilds all columns and rows from scratch, so it can be called repeatedly, and it
    ''' recomputes every channel's Status as a side effect.
    ''' </summary>
    Public Sub UpdateDownloadChannelsStatusPanel()

        dgvChannelStatus.Columns.Clear()
        ' Column 2 holds the status text and column 4 the file count; other methods write these
        ' cells by index.
        dgvChannelStatus.ColumnCount = 5

        With dgvChannelStatus.Columns(0)
            .HeaderText = ""
            .Width = 30
        End With

        With dgvChannelStatus.Columns(1)
            .HeaderText = "Label"
            .Width = 100
        End With

        With dgvChannelStatus.Columns(2)
            .HeaderText = "Status"
            .Width = 200
        End With

        With dgvChannelStatus.Columns(3)
            .HeaderText = "Save to"
            .Width = 180
        End With

        With dgvChannelStatus.Columns(4)
            .HeaderText = "Number of files"
            .Width = 160
        End With

        For i = 1 To 5
            Dim strInputStatus As String = ""
            Dim strInputAtomURL As String = recCH_INFO(i).AtomUrl
            Dim strInputSaveTo As String = recCH_INFO(i).SaveTo
            Dim strInputNumberOfFiles As String

            ' Status table: Enable 1 with a URL gives 1; no URL gives -2 whatever Enable is;
            ' Enable 0 with a URL gives -1. An Enable value other than 0 or 1 matches no branch,
            ' so Status keeps its previous value and the status text stays empty.
            If recCH_INFO(i).Enable = 1 And strInputAtomURL <> "" Then
                strInputStatus = "Ready To Download"
                recCH_INFO(i).Status = 1

            ElseIf recCH_INFO(i).Enable = 1 And strInputAtomURL = "" Then
                strInputStatus = "Not Modified"
                recCH_INFO(i).Status = -2

            ElseIf recCH_INFO(i).Enable = 0 And strInputAtomURL <> "" Then
                strInputStatus = "Disabled"
                recCH_INFO(i).Status = -1

            ElseIf recCH_INFO(i).Enable = 0 And strInputAtomURL = "" Then
                strInputStatus = "Not Modified"
                recCH_INFO(i).Status = -2
            End If


            ' A ready channel is demoted to -1 if its folder cannot be listed for any reason, for
            ' example SaveTo on a missing drive. StartSubscribe then skips that channel until the
            ' grid is rebuilt.
            If recCH_INFO(i).Status = 1 Then
                Try
                    strInputNumberOfFiles = System.IO.Directory.GetFiles(recCH_INFO(i).SaveTo).Length & " files in this folder"

                Catch ex As Exception
                    strInputNumberOfFiles = "Device not ready!"
                    strInputStatus = "Disabled"
                    recCH_INFO(i).Status = -1

                End Try
            Else
                strInputNumberOfFiles = ""
            End If

            ' Rows are added in channel order, so channel i lands on row i - 1, as the
            ' dgvChannelStatus(col, CH - 1) writes expect.
            dgvChannelStatus.Rows.Add(New Object() {i, recCH_INFO(i).Label, strInputStatus, strInputSaveTo, strInputNumberOfFiles})

        Next i

        ' Removes the blank new-row entry so the grid holds exactly the five channel rows.
        dgvChannelStatus.AllowUserToAddRows = False

    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        System.Diagnostics.Process.Start("https://www.portal.example/cms/wisapp/index.html")
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fetches the channel's AtomUrl synchronously and saves the body as that channel's list file
    ''' for DownloadFromWis. An ETag from the previous success is sent as If-None-Match. A 304 reply
    ''' raises a ProtocolError WebException that matches no branch below, so it leaves no list and
    ''' causes no message.
    ''' </summary>
    Private Sub MakeDownloadList(ByVal CH As Integer)

        Dim webClient As New WebClient
        Dim downloadByte() As Byte
        Dim downloadFileName As String

        ' Column 2 is the status column; Update repaints now, because the whole cycle runs on the
        ' UI thread.
        dgvChannelStatus(2, CH - 1).Value = "Download starting..."
        dgvChannelStatus.Update()

        If blnSubscribe = True Then
            ' This path must match strDownloadListPath in DownloadFromWis.
            downloadFileName = strTmpPath & "\downloadfile_ch" & CH & ".txt"
            ' The old list is deleted first, so a failed fetch leaves no list behind.

            If My.Computer.FileSystem.FileExists(downloadFileName) Then
                My.Computer.FileSystem.DeleteFile(downloadFileName)
            End If

            ' Only WebException is caught here, so any other exception reaches StartSubscribe.
            Try
                'check ProxyServer
                If intUseProxyServer = 1 And strProxyServer <> "" Then
                    Dim myProxy As New WebProxy(strProxyServer)
                    webClient.Proxy = myProxy
                End If

                ' On the first fetch of a run the ETag is Nothing, so the request is
                ' unconditional.
                If recCH_INFO(CH).ETag Is Nothing Then
                    ' Do Nothing
                Else
                    webClient.Headers.Add("If-None-Match", recCH_INFO(CH).ETag)
                End If

                downloadByte = webClient.DownloadData(recCH_INFO(CH).AtomUrl)

                ' Read after a successful fetch only; a server that sends no ETag resets it to
                ' Nothing, and the next request is then unconditional.
                recCH_INFO(CH).ETag = webClient.ResponseHeaders("ETag")

                ' The body is stored unchanged as UTF-8 text, and DownloadFromWis treats each line
                ' of it as one file URL.
                Dim down_txt = System.Text.Encoding.GetEncoding("utf-8").GetString(downloadByte)

                My.Computer.FileSystem.WriteAllText(downloadFileName, down_txt, False)


            Catch ex As WebException

                ' 404 and 401 only warn, and the subscription continues with the next stage; other
                ' HTTP codes pass silently.
                If ex.Status = WebExceptionStatus.ProtocolError Then
                    Dim res As HttpWebResponse = CType(ex.Response, HttpWebResponse)

                    If res.StatusCode = HttpStatusCode.NotFound Then
                        MessageBox.Show("Check atomURL of Channel " & CH, "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    ElseIf res.StatusCode = HttpStatusCode.Unauthorized Then
                        MessageBox.Show("Check your account information.", "Authentication Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    End If

                ElseIf ex.Status = WebExceptionStatus.ProxyNameResolutionFailure Or ex.Status = WebExceptionStatus.ConnectFailure Then

                    ' Connection and proxy-name failures end the whole subscription before the
                    ' warning appears, so later stages and channels return at once.
                    Call StopSubscribe()
                    MessageBox.Show("Check your Internet Connection or Proxy setting.", "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Downloads each URL in the list file that has no matching file in SaveTo yet. Each file goes
    ''' to name.temp first and is renamed once the transfer ends, so a file under its final name is
    ''' complete.
    ''' </summary>
    Private Sub DownloadFromWis(ByVal CH As Integer)

        If blnSubscribe = True Then

            If My.Computer.FileSystem.DirectoryExists(recCH_INFO(CH).SaveTo) = False Then
                My.Computer.FileSystem.CreateDirectory(recCH_INFO(CH).SaveTo)
            End If

            Dim intLoop As Integer
            Dim strD_flag As String
            Dim strSavedfullPath As String
            Dim strSavedFileName As String
            Dim strDownloadListPath As String = strTmpPath & "\downloadfile_ch" & CH & ".txt"

            ' No list exists when the fetch failed, was not modified, or subscribing stopped
            ' during MakeDownloadList.
            If My.Computer.FileSystem.FileExists(strDownloadListPath) = False Then
                dgvChannelStatus(2, CH - 1).Value = "No file to download"
                dgvChannelStatus.Update()
                Exit Sub
            Else
                Dim urllist() As String
                urllist = System.IO.File.ReadAllLines(strDownloadListPath)

                If urllist.Length = 0 Then
                    dgvChannelStatus(2, CH - 1).Value = "No file to download"
                    dgvChannelStatus.Update()
                    Exit Sub

                Else

                    dgvChannelStatus(2, CH - 1).Value = "Downloading..."
                    dgvChannelStatus.Update()

                    For intLoop = 0 To urllist.Length - 1

                        ' The 28th character of each line chooses authentication: "o" downloads
                        ' with no credentials, and any other value, including the empty string Mid
                        ' returns for shorter lines, sends the INI account.
                        strD_flag = Mid(urllist(intLoop), 28, 1)
                        ' The saved name is the last path segment of the URL, so two URLs ending
                        ' in the same name share one file and only the first is fetched.
                        strSavedfullPath = recCH_INFO(CH).SaveTo & "\" & Path.GetFileName(urllist(intLoop))
                        strSavedFileName = Path.GetFileName(urllist(intLoop))

                        ' An existing file is skipped, so repeated cycles fetch only newly listed
                        ' files.
                        If Not My.Computer.FileSystem.FileExists(strSavedfullPath) Then
                            If strD_flag = "o" Then
                                Call HttpDownload(urllist(intLoop), strSavedfullPath & ".temp", False)
                            Else
                                Call HttpDownload(urllist(intLoop), strSavedfullPath & ".temp", True)
                            End If

                        End If

                        'Download Complete wait.
                        While (downloadClient.IsBusy)

                            ' Pumps messages while the async transfer runs, so the Unsubscribe
                            ' button can run CancelAsync and the completion event can be delivered
                            ' on this thread.
                            Application.DoEvents()

                        End While

                        If My.Computer.FileSystem.FileExists(strSavedfullPath & ".temp") Then
                            ' RenameFile takes a bare file name as its second argument, hence the
                            ' name-only strSavedFileName. downloadClient_DownloadFileCompleted
                            ' deletes a failed or cancelled transfer under either name, so the
                            ' existence check above skips only completed ones.
                            My.Computer.FileSystem.RenameFile(strSavedfullPath & ".temp", strSavedFileName)
                        End If

                        ' Checked after each file, so Unsubscribe takes effect once the current
                        ' transfer has ended, and the status is not set to done.
                        If blnSubscribe = False Then
                            Exit Sub
                        End If
                    Next intLoop
                End If
            End If

            'Download OK Status Write
            dgvChannelStatus(2, CH - 1).Value = "Done and waiting for next process..."
            dgvChannelStatus.Update()
        End If

    End Sub

    ''' <summary>
    ''' Prunes the channel folder when AutoDelete is 1, then refreshes the file count in column 4.
    ''' </summary>
    Private Sub DeleteOldFiles(ByVal CH As Integer)
        If blnSubscribe = True Then

            Dim strOldFilePath As String

            'Delete Only more than AutoDeleteHours.
            Dim dtmEnableDate As Date

            Dim downloaded_filelists() As String

            ' Example: AutoDeleteHours 48 at 12:00 on day 3 gives a cutoff of 12:00 on day 1.
            dtmEnableDate = DateAdd(DateInterval.Hour, -1 * recCH_INFO(CH).AutoDeleteHours, Now)

            ' Only the top level of SaveTo is listed; subfolders are not searched.
            downloaded_filelists = System.IO.Directory.GetFiles(recCH_INFO(CH).SaveTo)
            For Each strOldFilePath In downloaded_filelists

                Dim downloaded_fileInfo As IO.FileInfo

                downloaded_fileInfo = My.Computer.FileSystem.GetFileInfo(strOldFilePath)

                ' With AutoDelete 1, this deletes every file in the folder, not only downloaded
                ' ones, whose last write falls in or before the cutoff minute. Example: 48 hours at
                ' 12:00 on day 3 gives a cutoff of 12:00 on day 1, and a file written at 11:59 that
                ' day gives 1 and is deleted. With 0 hours every file goes, including this pass's
                ' downloads.
                If recCH_INFO(CH).AutoDelete = 1 And DateDiff(DateInterval.Minute, downloaded_fileInfo.LastWriteTime, dtmEnableDate) >= 0 Then
                    File.Delete(strOldFilePath)
                End If

            Next strOldFilePath

            dgvChannelStatus(4, CH - 1).Value = System.IO.Directory.GetFiles(recCH_INFO(CH).SaveTo).Length & " files in this folder"
            dgvChannelStatus.Update()

        End If

    End Sub

    Private Sub btnSubscribe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubscribe.Click

        Call StartSubscribe()

    End Sub

    ''' <summary>
    ''' Starts one async download into strDestination and returns at once; DownloadFromWis waits for
    ''' it. The destination is passed as UserState so the completion handler knows which partial
    ''' file to delete.
    ''' </summary>
    Private Sub HttpDownload(ByVal strSource As String, ByVal strDestination As String, _
                                           ByVal blnAuthentication As Boolean)
        Dim sourceUri As Uri

        sourceUri = New Uri(strSource)

        'make instance of webClient
        If downloadClient Is Nothing Then
            downloadClient = New WebClient
            'Add Event Handler
            AddHandler downloadClient.DownloadProgressChanged, AddressOf downloadClient_DownloadProgressChanged
            AddHandler downloadClient.DownloadFileCompleted, AddressOf downloadClient_DownloadFileCompleted
        End If

        If blnAuthentication Then
            ' The credentials stay set on the shared client after this call.
            downloadClient.Credentials = New NetworkCredential(strUserID, strPassword)
        End If

        'check ProxyServer
        If intUseProxyServer = 1 And strProxyServer <> "" Then
            Dim myProxy As New WebProxy(strProxyServer)
            downloadClient.Proxy = myProxy
        End If

        'Start Download
        downloadClient.DownloadFileAsync(sourceUri, strDestination, strDestination)

    End Sub

    ''' <summary>
    ''' Receives progress reports but does nothing with them.
    ''' </summary>
    Private Sub downloadClient_DownloadProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
    End Sub

    ''' <summary>
    ''' A successful transfer leaves the file for DownloadFromWis to rename; a failure or
    ''' cancellation removes both possible names.
    ''' </summary>
    Private Sub downloadClient_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles downloadClient.DownloadFileCompleted
        If e.Error Is Nothing Then
            If e.Cancelled = False Then
                Exit Sub
            End If
        End If
        ' A failed or cancelled transfer leaves a partial file, as ".temp" or, once the wait in
        ' DownloadFromWis has ended and renamed it, under its final name.
        File.Delete(e.UserState)
        ' Example: C:\d\a.pdf.temp becomes C:\d\a.pdf. File.Delete raises no error when the file
        ' is absent.
        File.Delete(Path.ChangeExtension(e.UserState, Nothing))
    End Sub

    ''' <summary>
    ''' Clears the flag before cancelling, so the DownloadFromWis loop ends after the transfer now
    ''' running; that transfer then completes as cancelled and its partial file is deleted.
    ''' </summary>
    Private Sub CancelDownload()
        blnSubscribe = False
        If Not downloadClient Is Nothing Then
            downloadClient.CancelAsync()

        End If
    End Sub

    ''' <summary>
    ''' Runs a full cycle synchronously on the UI thread. Timer1 is disabled first so that no tick
    ''' during the DoEvents waits can start a nested cycle.
    ''' </summary>
    Private Sub StartSubscribe()
        mnuFileSubscribe.Enabled = False
        mnuFileUnsubscribe.Enabled = True
        btnSubscribe.Enabled = False
        btnUnsubscribe.Enabled = True
        blnSubscribe = True

        Timer1.Enabled = False
        lblStatusBar.Text = "Subscribing..."
        StatusStrip1.Update()


        ' Channels run in order 1 to 5, and only those with Status 1 from the last grid rebuild
        ' take part.
        For i = 1 To 5
            If recCH_INFO(i).Status = 1 Then
                MakeDownloadList(i)
                DownloadFromWis(i)
                DeleteOldFiles(i)
            End If
        Next i

        ' The next cycle is due 30 seconds after this one ends. If Unsubscribe was pressed
        ' mid-cycle, the timer is still re-enabled here, and its first tick sees the flag False
        ' and switches it off.
        dtmNextProcessTime = DateAdd(DateInterval.Second, 30, Now)
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Resets the buttons and the flag, then cancels any transfer, then rebuilds the grid, which
    ''' also recomputes each channel's Status for the next run.
    ''' </summary>
    Private Sub StopSubscribe()
        mnuFileSubscribe.Enabled = True
        mnuFileUnsubscribe.Enabled = False
        btnSubscribe.Enabled = True
        btnUnsubscribe.Enabled = False
        blnSubscribe = False

        Timer1.Enabled = False

        lblStatusBar.Text = "To start downloading, click [Subscribe] button."
        StatusStrip1.Update()

        Call CancelDownload()
        Call UpdateDownloadChannelsStatusPanel()

    End Sub

    Private Sub mnuFileSubscribe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSubscribe.Click
        Call StartSubscribe()

    End Sub

    Private Sub btnUnsubscribe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnsubscribe.Click
        Call StopSubscribe()

    End Sub

    Private Sub mnuFileUnsubscribe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileUnsubscribe.Click
        Call StopSubscribe()

    End Sub

    ''' <summary>
    ''' Starts a cycle only once Now passes dtmNextProcessTime; a tick while not subscribing just
    ''' turns the timer off.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If blnSubscribe = False Then
            Timer1.Enabled = False

        Else
            If Now > dtmNextProcessTime Then
                Call StartSubscribe()

            End If
        End If
    End Sub

    ''' <summary>
    ''' After the delete dialog, refreshes the file counts of enabled channels; a folder that cannot
    ''' be listed shows an empty cell.
    ''' </summary>
    Private Sub mnuToolsDeleteDataFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsDeleteDataFiles.Click
        Dim result As DialogResult = frmDeleteDataFiles.ShowDialog()

        For i = 1 To 5
            If recCH_INFO(i).Enable = 1 Then
                Try
                    dgvChannelStatus(4, i - 1).Value = System.IO.Directory.GetFiles(recCH_INFO(i).SaveTo).Length & " files in this folder"

                Catch ex As Exception
                    dgvChannelStatus(4, i - 1).Value = ""

                End Try

            End If
        Next i
        dgvChannelStatus.Update()

    End Sub

    ''' <summary>
    ''' Asks for confirmation on every close, including mnuFileExit; No cancels the close.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim result As DialogResult = MessageBox.Show("Do you really want to exit '" & My.Application.Info.Title & "' ?", "Exit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        '何が選択されたか調べる 
        If result = DialogResult.No Then
            '「いいえ」が選択された時 
            e.Cancel = True
        Else
            '何もしない 
        End If

    End Sub

    ''' <summary>
    ''' Stops any transfer, then ends the whole application, so other open forms close too.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Call CancelDownload()
        Call Application.Exit()
    End Sub

    Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click
        ' Goes through FormClosing, so the exit confirmation still appears.
        Me.Close()
    End Sub

    Private Sub mnuHelpHelpdesk_Click(sender As Object, e As EventArgs) Handles mnuHelpHelpdesk.Click
        System.Diagnostics.Process.Start("https://www.portal.example/its/login")
    End Sub
End Class
