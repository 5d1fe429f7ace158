' Runs the tests on one thread, so that each test reaches the same default TRNMirror form as the
' program's own code, and prints "N passed, N failed".
Module TestRunner
    Public ReadOnly IniPath As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "trn_mirror.ini")
    Public WorkDir, Trn, Mirror As String

    Function Main() As Integer
        Dim passed = 0, failed = 0
        For Each test In GetType(JobTests).GetMethods().Concat(GetType(RuleTests).GetMethods()).Where(Function(m) m.IsStatic)
            WorkDir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "trnmirror-" & Guid.NewGuid().ToString("N"))).FullName
            File.Delete(IniPath)
            Try
                test.Invoke(Nothing, Nothing)
                passed += 1
                Console.WriteLine("PASS " & test.Name)
            Catch ex As Exception
                failed += 1
                Console.WriteLine("FAIL " & test.Name & ": " & If(ex.InnerException, ex).ToString())
            Finally
                CloseForm()
                Directory.Delete(WorkDir, True)
            End Try
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    ' The default instance that TRNModule reaches as TRNMirror; a new one is made once the last is closed.
    Public ReadOnly Property Form As TRNMirror
        Get
            Return Global.trn_mirror.My.MyProject.Forms.TRNMirror
        End Get
    End Property

    Sub CloseForm()
        Form.TRNFileSystemWatcher.EnableRaisingEvents = False
        Form.Close()
        Application.DoEvents()
    End Sub

    Sub Check(condition As Boolean, what As String)
        If Not condition Then Throw New Exception("expected: " & what)
    End Sub

    ' Pumps the form's messages, so that watcher events and timer ticks are handled, until the
    ' condition holds or ten seconds pass.
    Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ' Appends to the TRN file once events from the last change are past the 250 ms hold-off, then
    ' waits for the numbered copy.
    Function AppendAndWaitFor(copy As String, Optional seconds As Double = 10) As Boolean
        WaitFor(Function() False, 0.3)
        File.AppendAllText(Trn, "QSO" & vbLf)
        Return WaitFor(Function() File.Exists(copy), seconds)
    End Function

    ' Opens the form on a new source folder holding X.TRN and a new mirror folder, and presses Start.
    Sub StartMirroring(timeBased As Boolean, mirrors As Integer)
        Trn = Path.Combine(MakeDir("source"), "X.TRN")
        Mirror = MakeDir("mirror")
        File.WriteAllText(Trn, "log" & vbLf)
        WriteIni(Path.GetDirectoryName(Trn), Mirror, timeBased, mirrors, False)
        Form.Show()
        Form.StartButton.PerformClick()
    End Sub

    Function MirrorCopy(n As Integer) As String
        Return Path.Combine(Mirror, "X(" & n & ").TRN")
    End Function

    Function MakeDir(name As String) As String
        Return Directory.CreateDirectory(Path.Combine(WorkDir, name)).FullName
    End Function

    Sub WriteIni(source As String, mirror As String, timeBased As Boolean, mirrors As Integer, autoStart As Boolean, Optional runMinimized As Boolean = False)
        File.WriteAllLines(IniPath, {"[Settings]", "N1MMDirectory=" & source, "MirrorDirectory=" & mirror, "FileFilter=*.TRN",
            "EventBased=" & Not timeBased, "TimeBased=" & timeBased, "Minutes=7", "Mirrors=" & mirrors, "Versions=0",
            "AutoStart=" & autoStart, "RunMinimized=" & runMinimized})
    End Sub
End Module
