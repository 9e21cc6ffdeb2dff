''' <summary>
''' Edits the five channels' settings in a grid. Load reads each section from CH1 to CH5 of the INI
''' into one row, the Portal button can fill the current row's feed address, and OK writes every row
''' back to its section before closing. Load and OK share the column order (enable, label, feed URL,
''' save folder, auto-delete, hours), so the two must change together. Cancel writes nothing.
''' </summary>
Public Class frmDownloadChannels

    Private strIniFilePath As String = Application.StartupPath & "\Subscription_Manager.ini"

    Private Sub frmDownloadChannels_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strTemp As New System.Text.StringBuilder
        Dim strLabel, strAtomUrl As String
        strTemp.Capacity = 255

        dgvChannels.Rows.Clear()

        ' Rows are in channel order, so channel i is row i - 1, with ReadIniFile's defaults.
        For i = 1 To 5
            GetPrivateProfileString("CH" & i, "Label", "Download " & i, strTemp, strTemp.Capacity, strIniFilePath)
            strLabel = strTemp.ToString

            GetPrivateProfileString("CH" & i, "AtomUrl", "", strTemp, strTemp.Capacity, strIniFilePath)
            strAtomUrl = strTemp.ToString

            GetPrivateProfileString("CH" & i, "SaveTo", Application.StartupPath & "\from_WIS-VALVABEX", strTemp, strTemp.Capacity, strIniFilePath)

            ' Enable and AutoDelete become checkbox booleans only when the stored integer is
            ' exactly 1. A missing AutoDeleteHours shows 48.
            dgvChannels.Rows.Add(New Object() {GetPrivateProfileInt("CH" & i, "Enable", 0, strIniFilePath) = 1, strLabel, strAtomUrl, strTemp.ToString, _
                                              GetPrivateProfileInt("CH" & i, "AutoDelete", 0, strIniFilePath) = 1, _
                                              GetPrivateProfileInt("CH" & i, "AutoDeleteHours", 48, strIniFilePath)})
        Next i
    End Sub

    Private Sub btnPortal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPortal.Click
        Dim atomURLfile As String = Application.StartupPath + "\tmp\atomURL.txt"

        ' frmWebBrowser writes the feed address of the subscription page it reaches into this file.
        frmWebBrowser.ShowDialog()

        If My.Computer.FileSystem.FileExists(atomURLfile) Then
            ' Overwrites the feed URL of whichever row holds the current cell, not a fixed
            ' channel. The value lives only in the grid until OK saves it.
            dgvChannels.CurrentRow.Cells(2).Value = My.Computer.FileSystem.ReadAllText(atomURLfile)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Commits a cell that is still being edited, so a value typed without leaving the cell is
        ' saved too.
        dgvChannels.EndEdit()

        For i = 1 To 5
            With dgvChannels.Rows(i - 1)
                WritePrivateProfileString("CH" & i, "Enable", IIf(.Cells(0).Value = True, "1", "0"), strIniFilePath)
                ' Concatenating with an empty string turns a Nothing cell into an empty value
                ' instead of failing.
                WritePrivateProfileString("CH" & i, "Label", "" & .Cells(1).Value, strIniFilePath)
                WritePrivateProfileString("CH" & i, "AtomUrl", "" & .Cells(2).Value, strIniFilePath)
                WritePrivateProfileString("CH" & i, "SaveTo", "" & .Cells(3).Value, strIniFilePath)
                WritePrivateProfileString("CH" & i, "AutoDelete", IIf(.Cells(4).Value = True, "1", "0"), strIniFilePath)
                WritePrivateProfileString("CH" & i, "AutoDeleteHours", "" & .Cells(5).Value, strIniFilePath)
            End With
        Next i

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
