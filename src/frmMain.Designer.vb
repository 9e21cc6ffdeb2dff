<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSubscribe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileUnsubscribe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDeleteDataFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDownloadChannels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpHelpdesk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvChannelStatus = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSubscribe = New System.Windows.Forms.Button()
        Me.btnUnsubscribe = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.dgvChannelStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(700, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSubscribe, Me.mnuFileUnsubscribe, Me.ToolStripMenuItem1, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(40, 20)
        Me.mnuFile.Text = "&Files"
        '
        'mnuFileSubscribe
        '
        Me.mnuFileSubscribe.Name = "mnuFileSubscribe"
        Me.mnuFileSubscribe.Size = New System.Drawing.Size(132, 22)
        Me.mnuFileSubscribe.Text = "Subscribe"
        '
        'mnuFileUnsubscribe
        '
        Me.mnuFileUnsubscribe.Name = "mnuFileUnsubscribe"
        Me.mnuFileUnsubscribe.Size = New System.Drawing.Size(132, 22)
        Me.mnuFileUnsubscribe.Text = "Unsubscribe"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(129, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(132, 22)
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsDeleteDataFiles, Me.mnuToolsDownloadChannels, Me.mnuToolsOption})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(44, 20)
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsDeleteDataFiles
        '
        Me.mnuToolsDeleteDataFiles.Name = "mnuToolsDeleteDataFiles"
        Me.mnuToolsDeleteDataFiles.Size = New System.Drawing.Size(174, 22)
        Me.mnuToolsDeleteDataFiles.Text = "Delete data files..."
        '
        'mnuToolsDownloadChannels
        '
        Me.mnuToolsDownloadChannels.Name = "mnuToolsDownloadChannels"
        Me.mnuToolsDownloadChannels.Size = New System.Drawing.Size(174, 22)
        Me.mnuToolsDownloadChannels.Text = "Download settings..."
        '
        'mnuToolsOption
        '
        Me.mnuToolsOption.Name = "mnuToolsOption"
        Me.mnuToolsOption.Size = New System.Drawing.Size(174, 22)
        Me.mnuToolsOption.Text = "Option..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuHelpHelpdesk, Me.ToolStripMenuItem2, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(40, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.Size = New System.Drawing.Size(251, 22)
        Me.mnuHelpContents.Text = "WIS Application Pilot Project Website"
        '
        'mnuHelpHelpdesk
        '
        Me.mnuHelpHelpdesk.Name = "mnuHelpHelpdesk"
        Me.mnuHelpHelpdesk.Size = New System.Drawing.Size(251, 22)
        Me.mnuHelpHelpdesk.Text = "GISC Tokyo Help Desk"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(248, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(251, 22)
        Me.mnuHelpAbout.Text = "About..."
        '
        'dgvChannelStatus
        '
        Me.dgvChannelStatus.AllowUserToDeleteRows = False
        Me.dgvChannelStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvChannelStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvChannelStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvChannelStatus.Location = New System.Drawing.Point(12, 55)
        Me.dgvChannelStatus.Name = "dgvChannelStatus"
        Me.dgvChannelStatus.ReadOnly = True
        Me.dgvChannelStatus.RowHeadersVisible = False
        Me.dgvChannelStatus.RowTemplate.Height = 21
        Me.dgvChannelStatus.Size = New System.Drawing.Size(676, 200)
        Me.dgvChannelStatus.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Download status"
        '
        'btnSubscribe
        '
        Me.btnSubscribe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubscribe.Location = New System.Drawing.Point(490, 261)
        Me.btnSubscribe.Name = "btnSubscribe"
        Me.btnSubscribe.Size = New System.Drawing.Size(96, 23)
        Me.btnSubscribe.TabIndex = 3
        Me.btnSubscribe.Text = "Subscribe"
        Me.btnSubscribe.UseVisualStyleBackColor = True
        '
        'btnUnsubscribe
        '
        Me.btnUnsubscribe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUnsubscribe.Location = New System.Drawing.Point(592, 261)
        Me.btnUnsubscribe.Name = "btnUnsubscribe"
        Me.btnUnsubscribe.Size = New System.Drawing.Size(96, 23)
        Me.btnUnsubscribe.TabIndex = 4
        Me.btnUnsubscribe.Text = "Unsubscribe"
        Me.btnUnsubscribe.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatusBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 291)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(700, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatusBar
        '
        Me.lblStatusBar.Name = "lblStatusBar"
        Me.lblStatusBar.Size = New System.Drawing.Size(111, 17)
        Me.lblStatusBar.Text = "ToolStripStatusLabel1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 313)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnUnsubscribe)
        Me.Controls.Add(Me.btnSubscribe)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvChannelStatus)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "GISC Tokyo Subscription Manager"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.dgvChannelStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDeleteDataFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDownloadChannels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSubscribe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileUnsubscribe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvChannelStatus As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSubscribe As System.Windows.Forms.Button
    Friend WithEvents btnUnsubscribe As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatusBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuHelpHelpdesk As System.Windows.Forms.ToolStripMenuItem

End Class
