Option Explicit On
Imports System.IO.File
Imports System.Threading
Imports System.Windows.Forms.Application


Public Class TRNMirror

  Private Sub TRNMirror_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    '-------------------------------------------------------------
    ' entry point from operating system - form is loaded
    '-------------------------------------------------------------

    Me.MirrorFileNameTextBox.Text = "Mirror not started yet "

    ' Read the config parameters that were saved in the INI file
    ReadIniFile(ResolvePath(System.Windows.Forms.Application.ExecutablePath) & "\" & "trn_mirror.ini")

    ' The INI file contains the following sample data
    ' N1MMDirectory="C:\NewN1MM"
    ' MirrorDirectory="D:\Search And Pounce"
    ' TimeBased="True"
    ' TriggerTime="1"
    ' VersionCount="20"

    ' Auto-start if both directories are specified in INI file.
    If ((Me.MirrorDirTextBox.Text <> "") And (Me.N1MMDirTextBox.Text <> "")) Then
      Me.StartButton.Enabled = True
      Me.PauseButton.Enabled = False
      ' PerformClick raises no Click while the form is not yet visible, so auto-start calls the
      ' Start handler itself, the same path as a user click.
      If (AutoStartINI = True) Then StartButton_Click(Me.StartButton, EventArgs.Empty)
    Else
      Me.StartButton.Enabled = False ' Indicates that the form isn't ready to run yet
      Me.PauseButton.Enabled = False
    End If

  End Sub

  Private Sub CancelThis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelThis.Click
    '-------------------------------------------------------------
    ' exit from the application
    '-------------------------------------------------------------

    Me.Close() ' should end the main form and shut down the app

  End Sub

  Private Sub BrowseTRNDirButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseTRNDirButton.Click
    ' This handler deals with the Browse button associated with the mirror destination directory
    ' Initiates a folder browser dialog
    Dim Mydir As New FolderBrowserDialog

    ' keep the current TextBox content in a variable
    Dim LastGoodPath As String = MirrorDirTextBox.Text

    ' Display the dialog - this sets the DialogResult value on exit
    Me.DialogResult = Mydir.ShowDialog()

    If (Me.DialogResult = System.Windows.Forms.DialogResult.Cancel) Then
      ' If the user clicked Cancel, then restore the original value and exit
      MirrorDirTextBox.Text = LastGoodPath
    Else
      ' User selected some destination directory other than the current directory
      If (Mydir.SelectedPath = N1MMDirTextBox.Text) Then
        ' Validate that directory paths are different and notify user of error
        MsgBox("Oops! Source directory and Destination directory must be different!")
        ' replace the bad path with last known good path
        MirrorDirTextBox.Text = LastGoodPath
      Else ' both directories are fine. Save the path
        ' A plain string comparison, so paths that differ only in case or a trailing backslash
        ' count as different.
        MirrorDirTextBox.Text = Mydir.SelectedPath
      End If

      ' Enable the Start Button if both directories are specified.
      If ((MirrorDirTextBox.Text <> "") And (N1MMDirTextBox.Text <> "")) Then
        ' Start is enabled only when both directory boxes are non-empty.
        StartButton.Enabled = True
      Else
        StartButton.Enabled = False ' Indicates that the form isn't ready to run yet
      End If
    End If
  End Sub

  Private Sub BrowseN1MMDirButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseN1MMDirButton.Click
    ' This handler deals with the Browse button associated with the Transaction Log Files directory
    ' Initiates a folder browser dialog
    Dim Mydir As New FolderBrowserDialog

    ' keep the current TextBox content in a variable
    Dim LastGoodPath As String = N1MMDirTextBox.Text
    ' Display the dialog - this sets the DialogResult value on exit
    Me.DialogResult = Mydir.ShowDialog()
    If (Me.DialogResult = System.Windows.Forms.DialogResult.Cancel) Then
      ' If the user clicked Cancel, then restore the original value and exit
      N1MMDirTextBox.Text = LastGoodPath
    Else
      ' A plain string comparison, so paths that differ only in case or a trailing backslash count
      ' as different.
      If (MirrorDirTextBox.Text = Mydir.SelectedPath) Then
        ' Validate that directory paths are different and notify user of error
        MsgBox("Oops! Source directory and Destination directory must be different!")
        ' replace the bad path with last known good path
        N1MMDirTextBox.Text = LastGoodPath
      Else
        N1MMDirTextBox.Text = Mydir.SelectedPath
      End If

      ' Enable the start Button if both directories are specified.
      If ((MirrorDirTextBox.Text <> "") And (N1MMDirTextBox.Text <> "")) Then
        StartButton.Enabled = True
      Else
        StartButton.Enabled = False ' Indicates that the form isn't ready to run yet
      End If
    End If
  End Sub

  Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
    '-------------------------------------------------------------
    ' start monitoring the TRN files for changes
    ' initialize the FileWatcher
    '-------------------------------------------------------------

    ' reset the mirror file name text box to avoid confusion
    TRNFileChanged = False   ' clear the mirror trigger
    VersionNumberTextBox.Text = Convert.ToString(TimeofLastEvent) + "  (Running)"
    MirrorFileNameTextBox.Text = "Saving settings to TRN_MIRROR.INI file"
    ' Forces the status text to paint now. The rest of this handler, including the one-second
    ' sleep, blocks the UI thread, so the message would otherwise not show until it returns.
    Me.Refresh()

    ' First time through, load version count to zero
    VersionCountINI = 0

    ' Save the configuration settings before starting
    WriteIniFile(ResolvePath(System.Windows.Forms.Application.ExecutablePath) & "\" & "trn_mirror.ini")
    ' Blocks the UI thread for one second, so no watcher or timer events are handled during this
    ' pause.
    Thread.Sleep(1000)

    ' take actions based on the type of trigger switch we have...
    If (EventRadioButton.Checked = True) Then
      ' the file watcher triggers on a file change
      MirrorFileNameTextBox.Text = "Watching for any " + TRNFileSystemWatcher.Filter + " file to change..."
    Else
      ' make sure time-based trigger event isn't running
      TriggerTimer.Stop()
      ' set system timer interval in milliseconds
      TriggerTimer.Interval = CInt(TimeNumericUpDown.Value * 60000)
      ' The interval is minutes times 60000, so 5 minutes gives 300000 ms. The 1 to 60 range caps
      ' it at 3600000, which fits in an Integer.
      TriggerTimer.Enabled = True

      ' Display trigger time back to user
      MirrorFileNameTextBox.Text = "Waiting for " + CType(TimeNumericUpDown.Value, String) + " minute timer to expire..."
    End If

    BrowseN1MMDirButton.Enabled = False
    BrowseTRNDirButton.Enabled = False
    VersionNumberTextBox.Visible = True
    ' Keep this. The watcher handler treats a disabled Start button as "mirroring is running", so
    ' leaving it enabled would silently stop event-based copies.
    StartButton.Enabled = False ' disable start button
    PauseButton.Enabled = True ' enable pause button
    TimeNumericUpDown.Enabled = False '  protect user from changing contents during copy operation
    VersionNumericUpDown.Enabled = False
    TriggerPanel.Enabled = False

  End Sub

  Private Sub PauseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseButton.Click
    '------------------------------------------------------------------------------------
    ' user clicked the pause button, so stop mirroring without exiting
    '------------------------------------------------------------------------------------

    ' reset the mirror file name text box to avoid confusion
    TRNFileChanged = False   ' clear the mirror trigger
    VersionNumberTextBox.Text = Convert.ToString(TimeofLastEvent) + "  (Paused)"
    MirrorFileNameTextBox.Text = "Paused. Press <Start> to resume or <Cancel> to close"

    ' make sure the time trigger isn't running
    TriggerTimer.Stop()
    TriggerTimer.Enabled = False
    ' Re-enabling Start also makes the watcher handler ignore further changes. The watcher itself
    ' keeps raising events.
    StartButton.Enabled = True  ' make sure start button is enabled  - signals Pause() state
    PauseButton.Enabled = False ' disable the pause button
    BrowseN1MMDirButton.Enabled = True
    BrowseTRNDirButton.Enabled = True
    ' allow user to change contents during pause
    TriggerPanel.Enabled = True
    TimeNumericUpDown.Enabled = True
    VersionNumericUpDown.Enabled = True

  End Sub

  ''' <summary>
  ''' Stop first so the timer cannot tick again while the copy runs on the UI thread. TRNFileName
  ''' holds the path from the most recent watcher event.
  ''' </summary>
  Private Sub TriggerTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TriggerTimer.Tick
    '-------------------------------------------------------------
    ' this sub handles the end of the time delay set for the 
    ' time-based option in the windows form settings
    '-------------------------------------------------------------
    ' Hold the FileWatcher timer
    TriggerTimer.Stop()

    ' synchronous call to copy TRNFileName to destination directory
    TRNFileManager(TRNFileName)

    ' Set value based on trigger selection
    If TimeRadioButton.Checked = True Then
      ' re-start TriggerTimer to trigger next event in TriggerTime minutes
      TriggerTimer.Interval = CInt(TimeNumericUpDown.Value * 60000)
      ' The timer is re-armed only after the copy returns, so each period is measured from the end
      ' of the previous copy.
      TriggerTimer.Enabled = True
    Else
      ' In event mode this 250 ms becomes the delay between the watcher enabling the timer and the
      ' copy. The first run uses the timer's default interval.
      TriggerTimer.Interval = 250 ' restore value in event trigger modde
      TriggerTimer.Enabled = False
    End If

  End Sub

  ''' <summary>
  ''' Runs on the UI thread because the watcher's SynchronizingObject is the form, and it fires only
  ''' on size changes. A disabled Start button is the only "running" flag checked here. Bursts are
  ''' collapsed: only an event more than 250 ms after the last accepted one arms TriggerTimer, and
  ''' the copy happens when that timer ticks. Events inside the window only sleep 50 ms, blocking
  ''' the UI.
  ''' </summary>
  Private Sub TRNFileSystemWatcher_Changed(sender As Object, e As System.IO.FileSystemEventArgs) Handles TRNFileSystemWatcher.Changed
    '-------------------------------------------------------------
    ' this sub is triggered on any change in the N1MM Logger
    ' TransactionLogFiles folder.  It detects activity on the TRN
    ' file and triggers the copy to the mirror folder.
    '-------------------------------------------------------------

    ' A disabled Start button tells us whether or not the
    ' user has clicked 'Start'. If the form hasn't been started
    ' then we can ignore any files that get changed in the folder.
    If Not StartButton.Enabled Then
      '---------------------------------------------------------------------------------
      ' mirroring has been started, so handle the change in the folder
      '---------------------------------------------------------------------------------

      ' Set the TRN filename variable
      TRNFileName = e.FullPath

      ' set the TRNFileName flag to true to trigger a mirror operation
      TRNFileChanged = True

      ' Load the version count before we start doing file IO
      If (System.IO.File.Exists(MirrorDirTextBox.Text + "\" & ResolveFilePrefix(TRNFileName) & "(0).ini")) Then
        ' The version count comes from a per-file INI in the mirror folder, named after the TRN
        ' file prefix plus "(0).ini". The main INI is read only when that file does not exist yet.
        ReadIniVersionCount(MirrorDirTextBox.Text + "\" & ResolveFilePrefix(TRNFileName) & "(0).ini")
      Else
        ' first time - no version count ini file, so read the main INI file
        ReadIniFile(ResolvePath(System.Windows.Forms.Application.ExecutablePath) & "\" & "trn_mirror.ini")
      End If

      '---------------------------------------------------------------------------------
      ' Hold off a fraction of a second for the TRN file to finish copy operation
      '---------------------------------------------------------------------------------
      If EventRadioButton.Checked = True And _
            System.DateTime.Now.Subtract(TimeofLastEvent).TotalMilliseconds > 250 Then

        '---------------------------------------------------------------
        ' wake up the TriggerTimer to do the copy
        '---------------------------------------------------------------
        TriggerTimer.Enabled = True
        ' save the current time as the event
        TimeofLastEvent = System.DateTime.Now

      Else
        ' Give N1MM a chance for the file copy to complete
        Thread.Sleep(50)
      End If

    End If

  End Sub

  ''' <summary>
  ''' Setting Path is also how directories loaded from the INI reach the watcher. FileSystemWatcher
  ''' rejects a path that does not exist, so such a path is not handed on.
  ''' </summary>
  Private Sub N1MMDirTextBox_TextChanged(sender As Object, e As System.EventArgs) Handles N1MMDirTextBox.TextChanged
    ' set the directory path variable - the Watcher takes a string path, not a dirInfo object
    If System.IO.Directory.Exists(N1MMDirTextBox.Text) Then TRNFileSystemWatcher.Path = N1MMDirTextBox.Text

  End Sub

  Private Sub OnlineHelpButton_Click(sender As Object, e As System.EventArgs) Handles OnlineHelpButton.Click
    ' Opens the online documentation page
    Process.Start("http://www.belvovo.com/tiki-index.php?page=TRN+Mirror+Utility+Documentation")
  End Sub

  Private Sub MirrorDirTextBox_TextChanged(sender As Object, e As System.EventArgs) Handles MirrorDirTextBox.TextChanged

  End Sub
End Class
