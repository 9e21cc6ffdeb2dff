<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownloadChannels
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgvChannels = New System.Windows.Forms.DataGridView()
        Me.btnPortal = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.colEnable = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAtomUrl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSaveTo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAutoDelete = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAutoDeleteHours = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvChannels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvChannels
        '
        Me.dgvChannels.AllowUserToAddRows = False
        Me.dgvChannels.AllowUserToDeleteRows = False
        Me.dgvChannels.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEnable, Me.colLabel, Me.colAtomUrl, Me.colSaveTo, Me.colAutoDelete, Me.colAutoDeleteHours})
        Me.dgvChannels.RowHeadersVisible = False
        Me.dgvChannels.RowTemplate.Height = 21
        Me.dgvChannels.Location = New System.Drawing.Point(12, 12)
        Me.dgvChannels.Name = "dgvChannels"
        Me.dgvChannels.Size = New System.Drawing.Size(796, 150)
        Me.dgvChannels.TabIndex = 0
        '
        'btnPortal
        '
        Me.btnPortal.Location = New System.Drawing.Point(12, 172)
        Me.btnPortal.Name = "btnPortal"
        Me.btnPortal.Size = New System.Drawing.Size(250, 24)
        Me.btnPortal.TabIndex = 1
        Me.btnPortal.Text = "Get feed address from the portal..."
        Me.btnPortal.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(632, 202)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(723, 202)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'colEnable
        '
        Me.colEnable.HeaderText = "Enable"
        Me.colEnable.Name = "colEnable"
        Me.colEnable.Width = 50
        '
        'colLabel
        '
        Me.colLabel.HeaderText = "Label"
        Me.colLabel.Name = "colLabel"
        Me.colLabel.Width = 100
        '
        'colAtomUrl
        '
        Me.colAtomUrl.HeaderText = "Feed address (AtomUrl)"
        Me.colAtomUrl.Name = "colAtomUrl"
        Me.colAtomUrl.Width = 250
        '
        'colSaveTo
        '
        Me.colSaveTo.HeaderText = "Save to"
        Me.colSaveTo.Name = "colSaveTo"
        Me.colSaveTo.Width = 180
        '
        'colAutoDelete
        '
        Me.colAutoDelete.HeaderText = "Delete old files"
        Me.colAutoDelete.Name = "colAutoDelete"
        Me.colAutoDelete.Width = 90
        '
        'colAutoDeleteHours
        '
        Me.colAutoDeleteHours.HeaderText = "Delete after (hours)"
        Me.colAutoDeleteHours.Name = "colAutoDeleteHours"
        Me.colAutoDeleteHours.Width = 120
        CType(Me.dgvChannels, System.ComponentModel.ISupportInitialize).EndInit()
        '
        'frmDownloadChannels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(820, 238)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnPortal)
        Me.Controls.Add(Me.dgvChannels)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDownloadChannels"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvChannels As System.Windows.Forms.DataGridView
    Friend WithEvents btnPortal As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents colEnable As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colLabel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAtomUrl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSaveTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAutoDelete As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colAutoDeleteHours As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
