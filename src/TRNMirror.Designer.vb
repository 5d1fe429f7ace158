<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TRNMirror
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TRNMirror))
        Me.StartButton = New System.Windows.Forms.Button()
        Me.CancelThis = New System.Windows.Forms.Button()
        Me.N1MMDirTextBox = New System.Windows.Forms.TextBox()
        Me.MirrorDirTextBox = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.BrowseN1MMDirButton = New System.Windows.Forms.Button()
        Me.BrowseTRNDirButton = New System.Windows.Forms.Button()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.DirectoryLabel = New System.Windows.Forms.Label()
        Me.TriggerPanel = New System.Windows.Forms.Panel()
        Me.TimeNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TimeRadioButton = New System.Windows.Forms.RadioButton()
        Me.EventRadioButton = New System.Windows.Forms.RadioButton()
        Me.TransactionLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.VersionNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.VersionNumberTextBox = New System.Windows.Forms.TextBox()
        Me.MirrorFileNameTextBox = New System.Windows.Forms.TextBox()
        Me.PauseButton = New System.Windows.Forms.Button()
        Me.TriggerTimer = New System.Windows.Forms.Timer(Me.components)
        Me.RecentMirrorLabel = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TRNFileSystemWatcher = New System.IO.FileSystemWatcher()
        Me.OnlineHelpButton = New System.Windows.Forms.Button()
        Me.TriggerPanel.SuspendLayout()
        CType(Me.TimeNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VersionNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TRNFileSystemWatcher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StartButton
        '
        Me.StartButton.Enabled = False
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(179, 326)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(62, 29)
        Me.StartButton.TabIndex = 0
        Me.StartButton.Text = "Start"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'CancelThis
        '
        Me.CancelThis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelThis.Location = New System.Drawing.Point(349, 326)
        Me.CancelThis.Name = "CancelThis"
        Me.CancelThis.Size = New System.Drawing.Size(95, 29)
        Me.CancelThis.TabIndex = 1
        Me.CancelThis.Text = "Cancel"
        Me.CancelThis.UseVisualStyleBackColor = True
        '
        'N1MMDirTextBox
        '
        Me.N1MMDirTextBox.Location = New System.Drawing.Point(23, 65)
        Me.N1MMDirTextBox.Name = "N1MMDirTextBox"
        Me.N1MMDirTextBox.ReadOnly = True
        Me.N1MMDirTextBox.Size = New System.Drawing.Size(421, 20)
        Me.N1MMDirTextBox.TabIndex = 2
        '
        'MirrorDirTextBox
        '
        Me.MirrorDirTextBox.Location = New System.Drawing.Point(25, 122)
        Me.MirrorDirTextBox.Name = "MirrorDirTextBox"
        Me.MirrorDirTextBox.ReadOnly = True
        Me.MirrorDirTextBox.Size = New System.Drawing.Size(419, 20)
        Me.MirrorDirTextBox.TabIndex = 3
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Transaction files|*.trn|All files |*.*"
        Me.OpenFileDialog1.InitialDirectory = "D:\Ham Radio\N1MM Logger"
        Me.OpenFileDialog1.Title = "Select the Transaction file to mirror"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Select destination directory for the mirror file"
        '
        'BrowseN1MMDirButton
        '
        Me.BrowseN1MMDirButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseN1MMDirButton.Location = New System.Drawing.Point(349, 34)
        Me.BrowseN1MMDirButton.Name = "BrowseN1MMDirButton"
        Me.BrowseN1MMDirButton.Size = New System.Drawing.Size(95, 29)
        Me.BrowseN1MMDirButton.TabIndex = 4
        Me.BrowseN1MMDirButton.Text = "Browse Dir"
        Me.BrowseN1MMDirButton.UseVisualStyleBackColor = True
        '
        'BrowseTRNDirButton
        '
        Me.BrowseTRNDirButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseTRNDirButton.Location = New System.Drawing.Point(349, 92)
        Me.BrowseTRNDirButton.Name = "BrowseTRNDirButton"
        Me.BrowseTRNDirButton.Size = New System.Drawing.Size(95, 29)
        Me.BrowseTRNDirButton.TabIndex = 5
        Me.BrowseTRNDirButton.Text = "Browse Dir"
        Me.BrowseTRNDirButton.UseVisualStyleBackColor = True
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileLabel.Location = New System.Drawing.Point(26, 48)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(311, 15)
        Me.FileLabel.TabIndex = 6
        Me.FileLabel.Text = "1. Select the ...\Databases\TransactionLogFiles directory"
        '
        'DirectoryLabel
        '
        Me.DirectoryLabel.AutoSize = True
        Me.DirectoryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DirectoryLabel.Location = New System.Drawing.Point(26, 105)
        Me.DirectoryLabel.Name = "DirectoryLabel"
        Me.DirectoryLabel.Size = New System.Drawing.Size(284, 15)
        Me.DirectoryLabel.TabIndex = 7
        Me.DirectoryLabel.Text = "2. Select the destination directory for the mirror files"
        '
        'TriggerPanel
        '
        Me.TriggerPanel.Controls.Add(Me.TimeNumericUpDown)
        Me.TriggerPanel.Controls.Add(Me.TimeRadioButton)
        Me.TriggerPanel.Controls.Add(Me.EventRadioButton)
        Me.TriggerPanel.Location = New System.Drawing.Point(25, 175)
        Me.TriggerPanel.Name = "TriggerPanel"
        Me.TriggerPanel.Size = New System.Drawing.Size(421, 48)
        Me.TriggerPanel.TabIndex = 8
        '
        'TimeNumericUpDown
        '
        Me.TimeNumericUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeNumericUpDown.Location = New System.Drawing.Point(324, 26)
        Me.TimeNumericUpDown.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.TimeNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TimeNumericUpDown.Name = "TimeNumericUpDown"
        Me.TimeNumericUpDown.Size = New System.Drawing.Size(45, 21)
        Me.TimeNumericUpDown.TabIndex = 2
        Me.TimeNumericUpDown.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'TimeRadioButton
        '
        Me.TimeRadioButton.AutoSize = True
        Me.TimeRadioButton.Location = New System.Drawing.Point(37, 26)
        Me.TimeRadioButton.Name = "TimeRadioButton"
        Me.TimeRadioButton.Size = New System.Drawing.Size(250, 17)
        Me.TimeRadioButton.TabIndex = 1
        Me.TimeRadioButton.Text = "Time-Based trigger   ( based on time in minutes )"
        Me.TimeRadioButton.UseVisualStyleBackColor = True
        '
        'EventRadioButton
        '
        Me.EventRadioButton.AutoSize = True
        Me.EventRadioButton.Checked = True
        Me.EventRadioButton.Location = New System.Drawing.Point(37, 4)
        Me.EventRadioButton.Name = "EventRadioButton"
        Me.EventRadioButton.Size = New System.Drawing.Size(267, 17)
        Me.EventRadioButton.TabIndex = 0
        Me.EventRadioButton.TabStop = True
        Me.EventRadioButton.Text = "Event-Based trigger ( based on update to TRN file )"
        Me.EventRadioButton.UseVisualStyleBackColor = True
        '
        'TransactionLabel
        '
        Me.TransactionLabel.AutoSize = True
        Me.TransactionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TransactionLabel.Location = New System.Drawing.Point(26, 157)
        Me.TransactionLabel.Name = "TransactionLabel"
        Me.TransactionLabel.Size = New System.Drawing.Size(329, 15)
        Me.TransactionLabel.TabIndex = 9
        Me.TransactionLabel.Text = "3. Choose the trigger method for copying the transaction file"
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(26, 240)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(298, 15)
        Me.VersionLabel.TabIndex = 10
        Me.VersionLabel.Text = "4. Set number of mirror versions to keep (0 = keep all)"
        '
        'VersionNumericUpDown
        '
        Me.VersionNumericUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionNumericUpDown.Location = New System.Drawing.Point(349, 240)
        Me.VersionNumericUpDown.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.VersionNumericUpDown.Name = "VersionNumericUpDown"
        Me.VersionNumericUpDown.Size = New System.Drawing.Size(64, 21)
        Me.VersionNumericUpDown.TabIndex = 11
        Me.VersionNumericUpDown.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'VersionNumberTextBox
        '
        Me.VersionNumberTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.VersionNumberTextBox.Location = New System.Drawing.Point(160, 273)
        Me.VersionNumberTextBox.Name = "VersionNumberTextBox"
        Me.VersionNumberTextBox.ReadOnly = True
        Me.VersionNumberTextBox.Size = New System.Drawing.Size(303, 13)
        Me.VersionNumberTextBox.TabIndex = 14
        Me.VersionNumberTextBox.Visible = False
        '
        'MirrorFileNameTextBox
        '
        Me.MirrorFileNameTextBox.Location = New System.Drawing.Point(25, 290)
        Me.MirrorFileNameTextBox.Name = "MirrorFileNameTextBox"
        Me.MirrorFileNameTextBox.ReadOnly = True
        Me.MirrorFileNameTextBox.Size = New System.Drawing.Size(419, 20)
        Me.MirrorFileNameTextBox.TabIndex = 15
        '
        'PauseButton
        '
        Me.PauseButton.Enabled = False
        Me.PauseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PauseButton.Location = New System.Drawing.Point(259, 326)
        Me.PauseButton.Name = "PauseButton"
        Me.PauseButton.Size = New System.Drawing.Size(62, 29)
        Me.PauseButton.TabIndex = 16
        Me.PauseButton.Text = "Pause"
        Me.PauseButton.UseVisualStyleBackColor = True
        '
        'TriggerTimer
        '
        '
        'RecentMirrorLabel
        '
        Me.RecentMirrorLabel.AutoSize = True
        Me.RecentMirrorLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecentMirrorLabel.Location = New System.Drawing.Point(26, 271)
        Me.RecentMirrorLabel.Name = "RecentMirrorLabel"
        Me.RecentMirrorLabel.Size = New System.Drawing.Size(129, 15)
        Me.RecentMirrorLabel.TabIndex = 17
        Me.RecentMirrorLabel.Text = "Most recent mirror file:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(306, 19)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "N1MM Logger Plus Transaction File Mirror"
        '
        'TRNFileSystemWatcher
        '
        Me.TRNFileSystemWatcher.EnableRaisingEvents = True
        Me.TRNFileSystemWatcher.NotifyFilter = System.IO.NotifyFilters.Size
        Me.TRNFileSystemWatcher.SynchronizingObject = Me
        '
        'OnlineHelpButton
        '
        Me.OnlineHelpButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OnlineHelpButton.Location = New System.Drawing.Point(25, 326)
        Me.OnlineHelpButton.Name = "OnlineHelpButton"
        Me.OnlineHelpButton.Size = New System.Drawing.Size(95, 29)
        Me.OnlineHelpButton.TabIndex = 19
        Me.OnlineHelpButton.Text = "Online Help"
        Me.OnlineHelpButton.UseVisualStyleBackColor = True
        '
        'TRNMirror
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 364)
        Me.Controls.Add(Me.OnlineHelpButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RecentMirrorLabel)
        Me.Controls.Add(Me.PauseButton)
        Me.Controls.Add(Me.MirrorFileNameTextBox)
        Me.Controls.Add(Me.VersionNumberTextBox)
        Me.Controls.Add(Me.VersionNumericUpDown)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.TransactionLabel)
        Me.Controls.Add(Me.TriggerPanel)
        Me.Controls.Add(Me.DirectoryLabel)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.BrowseTRNDirButton)
        Me.Controls.Add(Me.BrowseN1MMDirButton)
        Me.Controls.Add(Me.MirrorDirTextBox)
        Me.Controls.Add(Me.N1MMDirTextBox)
        Me.Controls.Add(Me.CancelThis)
        Me.Controls.Add(Me.StartButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TRNMirror"
        Me.Text = "TRN Mirror  v1.3    by BELVOVO"
        Me.TriggerPanel.ResumeLayout(False)
        Me.TriggerPanel.PerformLayout()
        CType(Me.TimeNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VersionNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TRNFileSystemWatcher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents CancelThis As System.Windows.Forms.Button
    Friend WithEvents N1MMDirTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MirrorDirTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents BrowseN1MMDirButton As System.Windows.Forms.Button
    Friend WithEvents BrowseTRNDirButton As System.Windows.Forms.Button
    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents DirectoryLabel As System.Windows.Forms.Label
    Friend WithEvents TriggerPanel As System.Windows.Forms.Panel
    Friend WithEvents TimeRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents EventRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TransactionLabel As System.Windows.Forms.Label
    Friend WithEvents TimeNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents VersionNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents VersionNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MirrorFileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PauseButton As System.Windows.Forms.Button
    Friend WithEvents TriggerTimer As System.Windows.Forms.Timer
    Friend WithEvents RecentMirrorLabel As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TRNFileSystemWatcher As System.IO.FileSystemWatcher
    Friend WithEvents OnlineHelpButton As System.Windows.Forms.Button

End Class
