''' <summary>
''' Lets the user browse a subscription site and captures a feed address from it. On load the form
''' opens a fixed start page. Each time a page finishes loading, any earlier tmp\atomURL.txt under
''' the startup folder is removed. If the page's URL contains "subscribe3", the text between the
''' first two double quotes after "atomURL" in the page source is written to that file and the form
''' closes. Cancel closes the form without writing the file.
''' </summary>
Public Class frmWebBrowser

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Dim strURL As String
        Dim strTmp As String
        Dim strDoc As String
        Dim atomURLfile As String
        Dim i, j, ii, jj, kk As Integer
        atomURLfile = Application.StartupPath + "\tmp\atomURL.txt"
        ' Deleted on every loaded page so the file exists only once a subscription page has been
        ' read, never from an earlier page or run.
        If My.Computer.FileSystem.FileExists(atomURLfile) Then
            My.Computer.FileSystem.DeleteFile(atomURLfile, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        End If
        strURL = WebBrowser1.Url.ToString
        strTmp = "subscribe3"
        ' Checks every position of the URL for "subscribe3"; only a match leads to reading the
        ' page source.
        For i = 1 To Len(strURL)
            If Mid(strURL, i, Len(strTmp)) = strTmp Then
                strDoc = WebBrowser1.DocumentText

                strTmp = "atomURL"
                For j = 1 To Len(strDoc)
                    If Mid(strDoc, j, Len(strTmp)) = strTmp Then
                        ii = j
                        Exit For
                    End If
                Next
                ' A page without "atomURL" holds no feed address: the browser stays open.
                If ii = 0 Then
                    Exit Sub
                End If
                strTmp = Chr(34)
                ' Example: with source text atomURL = "feeds/a.xml", kk falls on the opening quote
                ' and jj on the closing one. Mid then starts at kk+1 and takes jj-kk-1 characters,
                ' giving feeds/a.xml without the quotes.
                For j = ii To Len(strDoc)
                    If Mid(strDoc, j, Len(strTmp)) = strTmp Then
                        kk = j
                        Exit For
                    End If
                Next
                For j = kk + 1 To Len(strDoc)
                    If Mid(strDoc, j, Len(strTmp)) = strTmp Then
                        jj = j
                        Exit For
                    End If
                Next
                My.Computer.FileSystem.WriteAllText(atomURLfile, Mid(strDoc, kk + 1, jj - kk - 1), False)
                Me.Close()
            End If
        Next i
    End Sub

    Private Sub webBrowser1_DocumentTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.DocumentTitleChanged
        ' Keeps the window caption in step with the loaded page's title.
        Me.Text = WebBrowser1.DocumentTitle
    End Sub

    Private Sub frmWebBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strURL As String
        Dim u As Uri

        strURL = "https://www.wis-jma.go.jp/data/subscribe"
        Try
            u = New Uri(strURL)
            WebBrowser1.Navigate(u)
        Catch ex As UriFormatException
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
