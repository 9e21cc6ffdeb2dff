''' <summary>
''' Lists the five channels from the INI file with their save folders, and on a confirmed Delete
''' removes the files directly inside each ticked channel's folder. Load fills strSaveTo, and
''' btnDelete_Click reads it by checked index plus one, so Load must run before Delete.
''' </summary>
Public Class frmDeleteDataFiles

    ''' <summary>
    ''' Indexed 1 to 5 by channel number; slot 0 stays unused, so checked item index 0 maps to
    ''' strSaveTo(1).
    ''' </summary>
    Dim strSaveTo(5) As String

    Private Sub frmDeleteDataFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strIniFilePath As String = Application.StartupPath & "\Subscription_Manager.ini"
        Dim strTemp As New System.Text.StringBuilder
        Dim strLabel As String
        strTemp.Capacity = 255

        clbChannels.Items.Clear()

        ' Item i - 1 is channel i, with ReadIniFile's defaults.
        For i = 1 To 5
            GetPrivateProfileString("CH" & i, "Label", "Download " & i, strTemp, strTemp.Capacity, strIniFilePath)
            strLabel = strTemp.ToString

            GetPrivateProfileString("CH" & i, "SaveTo", Application.StartupPath & "\from_WIS-VALVABEX", strTemp, strTemp.Capacity, strIniFilePath)
            strSaveTo(i) = strTemp.ToString

            clbChannels.Items.Add(strLabel & " (" & strSaveTo(i) & ")")
        Next i
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The default button is No, so pressing Enter cancels. On No the dialog stays open,
        ' because Close runs only on Yes.
        Dim result As DialogResult = MessageBox.Show("Do you really want to delete all files in the checked channels' folders?", "Delete data files", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If result = DialogResult.Yes Then
            For Each intIndex As Integer In clbChannels.CheckedIndices
                ' A folder that doesn't exist is skipped silently. Subfolders and their contents
                ' are left alone, since GetFiles lists only top-level files.
                If My.Computer.FileSystem.DirectoryExists(strSaveTo(intIndex + 1)) Then
                    For Each strFilePath In System.IO.Directory.GetFiles(strSaveTo(intIndex + 1))
                        File.Delete(strFilePath)
                    Next strFilePath
                End If
            Next intIndex

            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
