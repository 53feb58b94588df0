<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.lblStartup = New System.Windows.Forms.Label()
        Me.chkAutoclose = New System.Windows.Forms.CheckBox()
        Me.nudAutocloseSecs = New System.Windows.Forms.NumericUpDown()
        Me.lblSecs = New System.Windows.Forms.Label()
        Me.chkOutlookStart = New System.Windows.Forms.CheckBox()
        Me.chkMinimized = New System.Windows.Forms.CheckBox()
        Me.btnUpdates = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nudAutocloseSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStartup
        '
        Me.lblStartup.AutoSize = True
        Me.lblStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartup.Location = New System.Drawing.Point(12, 9)
        Me.lblStartup.Name = "lblStartup"
        Me.lblStartup.Size = New System.Drawing.Size(196, 13)
        Me.lblStartup.TabIndex = 0
        Me.lblStartup.Text = "When started automatically (STARTUP):"
        '
        'chkAutoclose
        '
        Me.chkAutoclose.AutoSize = True
        Me.chkAutoclose.Location = New System.Drawing.Point(15, 32)
        Me.chkAutoclose.Name = "chkAutoclose"
        Me.chkAutoclose.Size = New System.Drawing.Size(90, 17)
        Me.chkAutoclose.TabIndex = 1
        Me.chkAutoclose.Text = "Close after"
        Me.chkAutoclose.UseVisualStyleBackColor = True
        '
        'nudAutocloseSecs
        '
        Me.nudAutocloseSecs.Location = New System.Drawing.Point(111, 31)
        Me.nudAutocloseSecs.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nudAutocloseSecs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAutocloseSecs.Name = "nudAutocloseSecs"
        Me.nudAutocloseSecs.Size = New System.Drawing.Size(50, 20)
        Me.nudAutocloseSecs.TabIndex = 2
        Me.nudAutocloseSecs.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblSecs
        '
        Me.lblSecs.AutoSize = True
        Me.lblSecs.Location = New System.Drawing.Point(167, 33)
        Me.lblSecs.Name = "lblSecs"
        Me.lblSecs.Size = New System.Drawing.Size(47, 13)
        Me.lblSecs.TabIndex = 3
        Me.lblSecs.Text = "seconds"
        '
        'chkOutlookStart
        '
        Me.chkOutlookStart.AutoSize = True
        Me.chkOutlookStart.Location = New System.Drawing.Point(15, 57)
        Me.chkOutlookStart.Name = "chkOutlookStart"
        Me.chkOutlookStart.Size = New System.Drawing.Size(150, 17)
        Me.chkOutlookStart.TabIndex = 4
        Me.chkOutlookStart.Text = "Start Outlook when closing"
        Me.chkOutlookStart.UseVisualStyleBackColor = True
        '
        'chkMinimized
        '
        Me.chkMinimized.AutoSize = True
        Me.chkMinimized.Location = New System.Drawing.Point(15, 80)
        Me.chkMinimized.Name = "chkMinimized"
        Me.chkMinimized.Size = New System.Drawing.Size(96, 17)
        Me.chkMinimized.TabIndex = 5
        Me.chkMinimized.Text = "Start minimized"
        Me.chkMinimized.UseVisualStyleBackColor = True
        '
        'btnUpdates
        '
        Me.btnUpdates.Location = New System.Drawing.Point(12, 110)
        Me.btnUpdates.Name = "btnUpdates"
        Me.btnUpdates.Size = New System.Drawing.Size(110, 23)
        Me.btnUpdates.TabIndex = 6
        Me.btnUpdates.Text = "Check for updates"
        Me.btnUpdates.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(136, 110)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(202, 110)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(274, 145)
        Me.Controls.Add(Me.lblStartup)
        Me.Controls.Add(Me.chkAutoclose)
        Me.Controls.Add(Me.nudAutocloseSecs)
        Me.Controls.Add(Me.lblSecs)
        Me.Controls.Add(Me.chkOutlookStart)
        Me.Controls.Add(Me.chkMinimized)
        Me.Controls.Add(Me.btnUpdates)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.nudAutocloseSecs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStartup As System.Windows.Forms.Label
    Friend WithEvents chkAutoclose As System.Windows.Forms.CheckBox
    Friend WithEvents nudAutocloseSecs As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSecs As System.Windows.Forms.Label
    Friend WithEvents chkOutlookStart As System.Windows.Forms.CheckBox
    Friend WithEvents chkMinimized As System.Windows.Forms.CheckBox
    Friend WithEvents btnUpdates As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
