Imports System.Reflection

' One test a job, through the default TRNMirror form and TRNModule as the program joins them.
Module JobTests
    ''' <summary>
    ''' Runs the built program as its own mono process with stderr redirected, and passes only if
    ''' the process is still up after three seconds and nothing it wrote to stderr contains
    ''' "Exception".
    ''' </summary>
    Public Sub TheProgramOpensItsWindow()
        Dim program = Process.Start(New ProcessStartInfo("mono", """" & GetType(TRNMirror).Assembly.Location & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' WaitForExit returns False when the process has not ended within 3000 ms, which here
        ' counts as the window staying open, so the process is then killed.
        Dim running = Not program.WaitForExit(3000)
        If running Then program.Kill()
        Check(running AndAlso Not program.StandardError.ReadToEnd().Contains("Exception"), "the program runs with no exception")
    End Sub

    ''' <summary>
    ''' Opens the form three times: with no trn_mirror.ini, because the runner deletes it before
    ''' each test; with one naming existing folders; and with one naming a folder that was never
    ''' made.
    ''' </summary>
    Public Sub StartReadsTheIniOrTakesDefaults()
        Form.Show()
        Check(Form.N1MMDirTextBox.Text = Path.GetDirectoryName(Application.ExecutablePath), "no INI: the exe's folder is the source")
        Check(Form.TRNFileSystemWatcher.Filter = "*.TRN" AndAlso Form.EventRadioButton.Checked AndAlso Not Form.StartButton.Enabled, "no INI: *.TRN, event mode, Start disabled")
        CloseForm()
        Dim source = MakeDir("source"), mirror = MakeDir("mirror")
        ' Asks for time-based triggering, 3 mirrors and no auto start; WriteIni always writes
        ' Minutes=7, which is where the 7 checked below comes from.
        WriteIni(source, mirror, True, 3, False)
        Form.Show()
        Check(Form.N1MMDirTextBox.Text = source AndAlso Form.MirrorDirTextBox.Text = mirror, "folders from the INI")
        Check(Form.TimeRadioButton.Checked AndAlso Form.TimeNumericUpDown.Value = 7 AndAlso Form.VersionNumericUpDown.Value = 3, "trigger, minutes and mirrors from the INI")
        Check(Form.StartButton.Enabled AndAlso Not Form.PauseButton.Enabled, "ready to start")
        CloseForm()
        ' The path sits under WorkDir but is never created, so the INI names a missing source
        ' folder.
        Dim removed = Path.Combine(WorkDir, "removed")
        WriteIni(removed, mirror, True, 3, False)
        Form.Show()
        Check(Form.N1MMDirTextBox.Text = removed AndAlso Form.MirrorDirTextBox.Text = mirror, "a removed source folder in the INI still opens the form")
    End Sub

    Public Sub StartSavesTheSettingsAndLocksTheControls()
        WriteIni(MakeDir("source"), MakeDir("mirror"), False, 3, False)
        Form.Show()
        ' The INI holds Mirrors=3, so finding 5 afterwards shows that Start writes the form's
        ' current values, not the values it loaded.
        Form.VersionNumericUpDown.Value = 5
        Form.StartButton.PerformClick()
        Check(ReadIniValue(IniPath, "Settings", "Mirrors") = "5", "trn_mirror.ini holds the current settings")
        Check(Not Form.StartButton.Enabled AndAlso Form.PauseButton.Enabled AndAlso Not Form.TriggerPanel.Enabled AndAlso Not Form.BrowseN1MMDirButton.Enabled, "controls locked")
        Check(Form.MirrorFileNameTextBox.Text = "Watching for any *.TRN file to change...", "status")
    End Sub

    ''' <summary>
    ''' Each append is a change that yields the next numbered copy, starting at X(1); with
    ''' Mirrors=2, the third copy removes X(1) and leaves X(2) and X(3).
    ''' </summary>
    Public Sub EventMirroringKeepsNumberedCopies()
        StartMirroring(False, 2)
        For n = 1 To 3
            Check(AppendAndWaitFor(MirrorCopy(n)), "X(" & n & ").TRN")
        Next
        Check(File.ReadAllText(MirrorCopy(3)) = File.ReadAllText(Trn), "the copy holds the file")
        ' X(0).ini in the mirror folder records how many copies were made, here 3 after three
        ' appends.
        Check(ReadIniValue(Path.Combine(Mirror, "X(0).ini"), "Settings", "Versions") = "3", "X(0).ini holds Versions=3")
        Check(Not File.Exists(MirrorCopy(1)) AndAlso File.Exists(MirrorCopy(2)), "two copies kept")
    End Sub

    ''' <summary>
    ''' In time mode a change only sets the shared TRNFileChanged flag, and the copy waits for the
    ''' next tick.
    ''' </summary>
    Public Sub TimedMirroringCopiesOnlyAChangedFile()
        StartMirroring(True, 2)
        Check(Form.TriggerTimer.Interval = 7 * 60000 AndAlso Form.MirrorFileNameTextBox.Text = "Waiting for 7 minute timer to expire...", "a 7 minute timer")
        File.AppendAllText(Trn, "QSO" & vbLf)
        Check(WaitFor(Function() TRNFileChanged), "the watcher saw the change")
        Form.TriggerTimer.Interval = 100 ' the test does not wait the 7 minutes
        Check(WaitFor(Function() File.Exists(MirrorCopy(1))), "a tick copies the changed file")
        ' The interval is back at 7 minutes after the tick, so the tick handler re-arms the timer
        ' with the full interval.
        Check(Form.TriggerTimer.Enabled AndAlso Form.TriggerTimer.Interval = 7 * 60000, "the timer is armed again")
        ' Shortened again so that a second tick comes with no new change; the status then counts
        ' one unchanged interval, and no X(2) is made.
        Form.TriggerTimer.Interval = 100
        Check(WaitFor(Function() Form.VersionNumberTextBox.Text.EndsWith("(no change in last 1 timed intervals)")), "a tick with no change")
        Check(Not File.Exists(MirrorCopy(2)), "and no copy")
    End Sub

    Public Sub PauseHoldsCopiesAndStartCarriesTheNumberingOn()
        StartMirroring(False, 0)
        Check(AppendAndWaitFor(MirrorCopy(1)), "X(1).TRN")
        Form.PauseButton.PerformClick()
        ' Waits only one second, and here a False result is the pass.
        Check(Not AppendAndWaitFor(MirrorCopy(2), 1), "no copy while paused")
        Form.StartButton.PerformClick()
        ' Getting X(2) rather than X(1) after Start shows that the count is read back from
        ' X(0).ini.
        Check(AppendAndWaitFor(MirrorCopy(2)), "numbering carried on from X(0).ini")
        Check(File.Exists(MirrorCopy(1)), "0 keeps all copies")
    End Sub

    Public Sub AutoStartFromTheIni()
        ' The last two arguments turn on AutoStart and RunMinimized.
        WriteIni(MakeDir("source"), MakeDir("mirror"), False, 2, True, True)
        ' Keeps its default, Normal, unless the Shown handler below runs.
        Dim shownAs As FormWindowState
        AddHandler Form.Shown, Sub() shownAs = Form.WindowState ' Xvfb has no window manager to keep it so
        Form.Show()
        Check(Not Form.StartButton.Enabled AndAlso Form.PauseButton.Enabled, "started with no click")
        Check(Form.MirrorFileNameTextBox.Text = "Watching for any *.TRN file to change...", "watching")
        Check(shownAs = FormWindowState.Minimized, "shown minimized")
    End Sub

    ' Mono runs an address given to Process.Start as a path below the current folder first, so
    ' a script there shows that the button handed the handler's address on.
    Public Sub OnlineHelpHandsTheAddressToProcessStart()
        ' Looks up the private handler by name, so renaming it breaks this test.
        Dim handler = GetType(TRNMirror).GetMethod("OnlineHelpButton_Click", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim il = handler.GetMethodBody().GetILAsByteArray()
        ' Takes the first byte with the ldstr opcode value, reads the four-byte metadata token
        ' after it, and resolves that token to the handler's string literal.
        Dim address = handler.Module.ResolveString(BitConverter.ToInt32(il, Array.IndexOf(il, CByte(&H72)) + 1)) ' ldstr's operand
        Dim script = Path.Combine(WorkDir, address), ran = Path.Combine(WorkDir, "ran")
        Directory.CreateDirectory(Path.GetDirectoryName(script))
        ' The script touches the "ran" file when run, and it needs chmod +x before it can be run.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch '" & ran & "'" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Dim here = Directory.GetCurrentDirectory()
        ' Mono resolves the address relative to the current folder; Finally restores that folder,
        ' because the runner deletes WorkDir after each test.
        Directory.SetCurrentDirectory(WorkDir)
        Try
            Form.Show()
            Form.OnlineHelpButton.PerformClick()
            Check(address.StartsWith("http://") AndAlso WaitFor(Function() File.Exists(ran)), "the help address was started")
        Finally
            Directory.SetCurrentDirectory(here)
        End Try
    End Sub
End Module
