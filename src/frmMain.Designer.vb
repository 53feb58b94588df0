<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.dgvPSTFiles = New System.Windows.Forms.DataGridView
        Me.AttachedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DisplayNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PSTPathDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileExists = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.LockedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.StatusDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmnuGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenContainingFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenamePSTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveSelectedPSTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DtPSTFilesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsApp1 = New SmartPST.dsApp
        Me.btnOptions = New System.Windows.Forms.Button
        Me.tmrCloseSecs = New System.Windows.Forms.Timer(Me.components)
        Me.lblTimer = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.Locked = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Exists = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.SizeCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PSTPath = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Attached = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.btnOutlook = New System.Windows.Forms.Button
        Me.tooltipForm = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnMore = New System.Windows.Forms.Button
        Me.cboProfiles = New System.Windows.Forms.ComboBox
        Me.lnklblProfiles = New System.Windows.Forms.LinkLabel
        CType(Me.dgvPSTFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuGrid.SuspendLayout()
        CType(Me.DtPSTFilesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsApp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvPSTFiles
        '
        Me.dgvPSTFiles.AllowDrop = True
        Me.dgvPSTFiles.AllowUserToAddRows = False
        Me.dgvPSTFiles.AllowUserToDeleteRows = False
        Me.dgvPSTFiles.AllowUserToResizeRows = False
        Me.dgvPSTFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPSTFiles.AutoGenerateColumns = False
        Me.dgvPSTFiles.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPSTFiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPSTFiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPSTFiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AttachedDataGridViewCheckBoxColumn, Me.DisplayNameDataGridViewTextBoxColumn, Me.FileSize, Me.PSTPathDataGridViewTextBoxColumn, Me.FileExists, Me.LockedDataGridViewCheckBoxColumn, Me.StatusDataGridViewTextBoxColumn})
        Me.dgvPSTFiles.ContextMenuStrip = Me.cmnuGrid
        Me.dgvPSTFiles.DataSource = Me.DtPSTFilesBindingSource
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPSTFiles.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPSTFiles.Location = New System.Drawing.Point(12, 47)
        Me.dgvPSTFiles.Name = "dgvPSTFiles"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPSTFiles.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPSTFiles.RowHeadersVisible = False
        Me.dgvPSTFiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPSTFiles.ShowCellToolTips = False
        Me.dgvPSTFiles.Size = New System.Drawing.Size(655, 217)
        Me.dgvPSTFiles.TabIndex = 5
        Me.tooltipForm.SetToolTip(Me.dgvPSTFiles, "Drag and Drop PST files here")
        '
        'AttachedDataGridViewCheckBoxColumn
        '
        Me.AttachedDataGridViewCheckBoxColumn.DataPropertyName = "Attached"
        Me.AttachedDataGridViewCheckBoxColumn.HeaderText = "Attached"
        Me.AttachedDataGridViewCheckBoxColumn.Name = "AttachedDataGridViewCheckBoxColumn"
        Me.AttachedDataGridViewCheckBoxColumn.ReadOnly = True
        Me.AttachedDataGridViewCheckBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.AttachedDataGridViewCheckBoxColumn.Width = 75
        '
        'DisplayNameDataGridViewTextBoxColumn
        '
        Me.DisplayNameDataGridViewTextBoxColumn.DataPropertyName = "DisplayName"
        Me.DisplayNameDataGridViewTextBoxColumn.HeaderText = "Display Name"
        Me.DisplayNameDataGridViewTextBoxColumn.Name = "DisplayNameDataGridViewTextBoxColumn"
        Me.DisplayNameDataGridViewTextBoxColumn.Width = 97
        '
        'FileSize
        '
        Me.FileSize.DataPropertyName = "FileSize"
        Me.FileSize.HeaderText = "FileSize"
        Me.FileSize.Name = "FileSize"
        Me.FileSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FileSize.Width = 49
        '
        'PSTPathDataGridViewTextBoxColumn
        '
        Me.PSTPathDataGridViewTextBoxColumn.DataPropertyName = "PSTPath"
        Me.PSTPathDataGridViewTextBoxColumn.HeaderText = "PSTPath"
        Me.PSTPathDataGridViewTextBoxColumn.Name = "PSTPathDataGridViewTextBoxColumn"
        Me.PSTPathDataGridViewTextBoxColumn.Visible = False
        Me.PSTPathDataGridViewTextBoxColumn.Width = 75
        '
        'FileExists
        '
        Me.FileExists.DataPropertyName = "FileExists"
        Me.FileExists.HeaderText = "Exists"
        Me.FileExists.Name = "FileExists"
        Me.FileExists.ReadOnly = True
        Me.FileExists.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FileExists.Visible = False
        Me.FileExists.Width = 59
        '
        'LockedDataGridViewCheckBoxColumn
        '
        Me.LockedDataGridViewCheckBoxColumn.DataPropertyName = "Locked"
        Me.LockedDataGridViewCheckBoxColumn.HeaderText = "Locked"
        Me.LockedDataGridViewCheckBoxColumn.Name = "LockedDataGridViewCheckBoxColumn"
        Me.LockedDataGridViewCheckBoxColumn.ReadOnly = True
        Me.LockedDataGridViewCheckBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.LockedDataGridViewCheckBoxColumn.Visible = False
        Me.LockedDataGridViewCheckBoxColumn.Width = 68
        '
        'StatusDataGridViewTextBoxColumn
        '
        Me.StatusDataGridViewTextBoxColumn.DataPropertyName = "Status"
        Me.StatusDataGridViewTextBoxColumn.HeaderText = "Status"
        Me.StatusDataGridViewTextBoxColumn.Name = "StatusDataGridViewTextBoxColumn"
        Me.StatusDataGridViewTextBoxColumn.Width = 62
        '
        'cmnuGrid
        '
        Me.cmnuGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenContainingFolderToolStripMenuItem, Me.RenamePSTToolStripMenuItem, Me.RemoveSelectedPSTToolStripMenuItem, Me.ToolStripSeparator1, Me.ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.cmnuGrid.Name = "cmnuGrid"
        Me.cmnuGrid.Size = New System.Drawing.Size(328, 120)
        '
        'OpenContainingFolderToolStripMenuItem
        '
        Me.OpenContainingFolderToolStripMenuItem.Name = "OpenContainingFolderToolStripMenuItem"
        Me.OpenContainingFolderToolStripMenuItem.Size = New System.Drawing.Size(327, 22)
        Me.OpenContainingFolderToolStripMenuItem.Text = "Open Containing Folder"
        '
        'RenamePSTToolStripMenuItem
        '
        Me.RenamePSTToolStripMenuItem.Name = "RenamePSTToolStripMenuItem"
        Me.RenamePSTToolStripMenuItem.Size = New System.Drawing.Size(327, 22)
        Me.RenamePSTToolStripMenuItem.Text = "Change Display Name"
        '
        'RemoveSelectedPSTToolStripMenuItem
        '
        Me.RemoveSelectedPSTToolStripMenuItem.Name = "RemoveSelectedPSTToolStripMenuItem"
        Me.RemoveSelectedPSTToolStripMenuItem.Size = New System.Drawing.Size(327, 22)
        Me.RemoveSelectedPSTToolStripMenuItem.Text = "Remove Selected PSTs"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(324, 6)
        '
        'ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem
        '
        Me.ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem.Name = "ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem"
        Me.ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem.Size = New System.Drawing.Size(327, 22)
        Me.ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem.Text = "Change All Display Names to Match PST Names"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(327, 22)
        Me.ToolStripMenuItem1.Text = "Refresh"
        '
        'DtPSTFilesBindingSource
        '
        Me.DtPSTFilesBindingSource.DataMember = "dtPSTFiles"
        Me.DtPSTFilesBindingSource.DataSource = Me.dsApp1
        '
        'dsApp1
        '
        Me.dsApp1.DataSetName = "dsApp"
        Me.dsApp1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'btnOptions
        '
        Me.btnOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOptions.Image = CType(resources.GetObject("btnOptions.Image"), System.Drawing.Image)
        Me.btnOptions.Location = New System.Drawing.Point(594, 6)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(32, 32)
        Me.btnOptions.TabIndex = 7
        Me.tooltipForm.SetToolTip(Me.btnOptions, "Options")
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'tmrCloseSecs
        '
        Me.tmrCloseSecs.Interval = 1000
        '
        'lblTimer
        '
        Me.lblTimer.AutoSize = True
        Me.lblTimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimer.Location = New System.Drawing.Point(245, 26)
        Me.lblTimer.Name = "lblTimer"
        Me.lblTimer.Size = New System.Drawing.Size(43, 13)
        Me.lblTimer.TabIndex = 8
        Me.lblTimer.Text = "lblTimer"
        Me.tooltipForm.SetToolTip(Me.lblTimer, "Click to stop countdown")
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(9, 6)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(336, 13)
        Me.lblInfo.TabIndex = 9
        Me.lblInfo.Text = "SmartPST will try to attach Outlook to these PST archives"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.Location = New System.Drawing.Point(526, 6)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(32, 32)
        Me.btnAdd.TabIndex = 10
        Me.tooltipForm.SetToolTip(Me.btnAdd, "Add PST files")
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Image = CType(resources.GetObject("btnRemove.Image"), System.Drawing.Image)
        Me.btnRemove.Location = New System.Drawing.Point(560, 6)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(32, 32)
        Me.btnRemove.TabIndex = 11
        Me.tooltipForm.SetToolTip(Me.btnRemove, "Remove PST files")
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'Locked
        '
        Me.Locked.DataPropertyName = "Locked"
        Me.Locked.HeaderText = "Locked"
        Me.Locked.Name = "Locked"
        Me.Locked.ReadOnly = True
        Me.Locked.Width = 49
        '
        'Exists
        '
        Me.Exists.DataPropertyName = "Exists"
        Me.Exists.HeaderText = "Exists"
        Me.Exists.Name = "Exists"
        Me.Exists.ReadOnly = True
        Me.Exists.Width = 40
        '
        'SizeCol
        '
        Me.SizeCol.DataPropertyName = "Size"
        Me.SizeCol.HeaderText = "Size"
        Me.SizeCol.Name = "SizeCol"
        Me.SizeCol.ReadOnly = True
        Me.SizeCol.Width = 52
        '
        'PSTPath
        '
        Me.PSTPath.DataPropertyName = "PSTPath"
        Me.PSTPath.Frozen = True
        Me.PSTPath.HeaderText = "PSTPath"
        Me.PSTPath.Name = "PSTPath"
        Me.PSTPath.Width = 75
        '
        'Attached
        '
        Me.Attached.DataPropertyName = "Attached"
        Me.Attached.Frozen = True
        Me.Attached.HeaderText = "Attached"
        Me.Attached.Name = "Attached"
        Me.Attached.ReadOnly = True
        Me.Attached.Width = 56
        '
        'btnOutlook
        '
        Me.btnOutlook.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutlook.Image = My.Resources.Resources.OutlookOld
        Me.btnOutlook.Location = New System.Drawing.Point(628, 6)
        Me.btnOutlook.Name = "btnOutlook"
        Me.btnOutlook.Size = New System.Drawing.Size(32, 32)
        Me.btnOutlook.TabIndex = 23
        Me.tooltipForm.SetToolTip(Me.btnOutlook, "Launch Outlook")
        Me.btnOutlook.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(492, 6)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(32, 32)
        Me.btnRefresh.TabIndex = 24
        Me.tooltipForm.SetToolTip(Me.btnRefresh, "Refresh")
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnMore
        '
        Me.btnMore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMore.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btnMore.Image = My.Resources.Resources.Size_Horz_More
        Me.btnMore.Location = New System.Drawing.Point(458, 6)
        Me.btnMore.Name = "btnMore"
        Me.btnMore.Size = New System.Drawing.Size(32, 32)
        Me.btnMore.TabIndex = 25
        Me.btnMore.Tag = "More"
        Me.tooltipForm.SetToolTip(Me.btnMore, "Show More / Less Info")
        Me.btnMore.UseVisualStyleBackColor = True
        '
        'cboProfiles
        '
        Me.cboProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProfiles.FormattingEnabled = True
        Me.cboProfiles.Location = New System.Drawing.Point(59, 22)
        Me.cboProfiles.Name = "cboProfiles"
        Me.cboProfiles.Size = New System.Drawing.Size(182, 21)
        Me.cboProfiles.TabIndex = 26
        '
        'lnklblProfiles
        '
        Me.lnklblProfiles.AutoSize = True
        Me.lnklblProfiles.Location = New System.Drawing.Point(12, 25)
        Me.lnklblProfiles.Name = "lnklblProfiles"
        Me.lnklblProfiles.Size = New System.Drawing.Size(41, 13)
        Me.lnklblProfiles.TabIndex = 28
        Me.lnklblProfiles.TabStop = True
        Me.lnklblProfiles.Text = "Profiles"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(675, 276)
        Me.Controls.Add(Me.lnklblProfiles)
        Me.Controls.Add(Me.cboProfiles)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnMore)
        Me.Controls.Add(Me.dgvPSTFiles)
        Me.Controls.Add(Me.btnOutlook)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnOptions)
        Me.Controls.Add(Me.lblTimer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(597, 314)
        Me.Name = "frmMain"
        Me.Text = "Form1"
        CType(Me.dgvPSTFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuGrid.ResumeLayout(False)
        CType(Me.DtPSTFilesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsApp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvPSTFiles As System.Windows.Forms.DataGridView
    Friend WithEvents DtPSTFilesBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents dsApp1 As SmartPST.dsApp
    Friend WithEvents cmnuGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSelectedPSTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenContainingFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenamePSTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents tmrCloseSecs As System.Windows.Forms.Timer
    Friend WithEvents lblTimer As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Attached As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PSTPath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SizeCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Exists As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Locked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents SizeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExistsDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnOutlook As System.Windows.Forms.Button
    Friend WithEvents tooltipForm As System.Windows.Forms.ToolTip
    Friend WithEvents AttachedDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DisplayNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PSTPathDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileExists As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LockedDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents StatusDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnMore As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboProfiles As System.Windows.Forms.ComboBox
    Friend WithEvents lnklblProfiles As System.Windows.Forms.LinkLabel

End Class
