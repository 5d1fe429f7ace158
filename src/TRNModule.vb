Imports System.IO

Module TRNModule
    Public TRNFileName As String

    Public MirrorFileName As String

    ''' <summary>
    ''' Starts True so the first call to TRNFileManager makes a copy before any change has been
    ''' seen; TRNFileManager clears it after each copy.
    ''' </summary>
    Public TRNFileChanged As Boolean = True

    Public UnchangedIntervalCount As Integer = 0

    Public TimeofLastEvent As DateTime = DateTime.Now ' used to update the event or time tick statistics

    Public AutoStartINI As Boolean = False

    Public RunMinimizedINI As Boolean = False

    ''' <summary>
    ''' Last copy number used. It is saved as Versions in the INI file so that numbering carries on
    ''' after a restart.
    ''' </summary>
    Public VersionCountINI As Integer = 0

    Public Function ReadIniValue(ByRef INIpath As String, ByRef KEY As String, ByRef Variable As String) As String
        ' Routine Opens an INI file and returns the value for a specific variable within a specific key section.
        Dim FileN As Short
        Dim InputLine As String
        Dim Retval As String
        Dim KeysAreUsed As Boolean
        Dim LCaseLine As String
        FileN = FreeFile()
        Retval = ""
        ' KEY and Variable are ByRef, so a caller passing a variable gets it back bracketed and
        ' lower-cased.
        KEY = "[" & LCase(KEY) & "]"
        ' Look for the Key -- force lower case
        Variable = LCase(Variable)
        ' Force variable name to lower case
        FileOpen(FileN, INIpath, OpenMode.Binary) ' Ensure file exists
        FileClose(FileN) ' Close it
        ' Sets the attributes to Archive alone, so any read-only or hidden flag on the INI file is
        ' cleared before reading.
        SetAttr(INIpath, vbArchive)
        FileOpen(FileN, INIpath, OpenMode.Input)
        ' Now we can open for input
        ' Look for section identifiers and then
        ' compare key to section and variable to key variable
        Do While Not EOF(FileN)
            InputLine = LineInput(FileN) ' Read lines from the file until EOF    - InputLine holds the initial case input, Lcaseline holds full lower case input from the INI file
            LCaseLine = LCase(InputLine)
            ' Any line containing "[" anywhere ends the current section, and such a line is never
            ' returned as a value.
            If InStr(LCaseLine, "[") <> 0 Then ' Look for section identifier in lower case line
                KeysAreUsed = False
            End If
            If LCaseLine = KEY Then ' in the lower case key and section identifier, set flag to use variable identifiers
                KeysAreUsed = True
            End If
            ' Look for matching variable identifier in lower case line, then return matching line is original intial case file variable name for file conception
            If InStr(LCaseLine, "[") = 0 And KeysAreUsed = True Then ' = 0 means leading character is not [, indicating a variable identifier
                ' The name must start the line with no space before "=". The match ignores case,
                ' and the first match in the section wins.
                If InStr(LCaseLine, Variable & "=") = 1 Then ' = 1 means match at start of string, which we want
                    ' The value keeps its original case. For example, "Minutes=5" gives "5". An
                    ' empty string comes back when the entry is missing.
                    Retval = Mid(InputLine, 1 + Len(Variable & "="))
                    ' Get rest of variable string after identifier =
                    FileClose(FileN) ' Close file
                    Return Retval ' Exit with the match
                End If
            End If
        Loop
        ' reached End of File without a match
        FileClose(FileN)
        ' Close The file at eof before exit
        Return Retval
    End Function

    Public Sub ReadIniFile(ByVal INIFileName As String)
        ' entries: N1MMDirectory, MirrorDirectory, FileFilter, EventBased, TimeBased, Minutes, Mirrors, Autostart

        If File.Exists(INIFileName) Then
            TRNMirror.N1MMDirTextBox.Text = ReadIniValue(INIFileName, "Settings", "N1MMDirectory")

            TRNMirror.MirrorDirTextBox.Text = ReadIniValue(INIFileName, "Settings", "MirrorDirectory")

            TRNMirror.TRNFileSystemWatcher.Filter = ReadIniValue(INIFileName, "Settings", "FileFilter")

            TRNMirror.EventRadioButton.Checked = UCase(ReadIniValue(INIFileName, "Settings", "EventBased")) = "TRUE"

            TRNMirror.TimeRadioButton.Checked = UCase(ReadIniValue(INIFileName, "Settings", "TimeBased")) = "TRUE"

            ' The string is converted implicitly, so this entry must hold a number within the
            ' control's range.
            TRNMirror.TimeNumericUpDown.Value = ReadIniValue(INIFileName, "Settings", "Minutes")

            TRNMirror.VersionNumericUpDown.Value = ReadIniValue(INIFileName, "Settings", "Mirrors")

            VersionCountINI = ReadIniValue(INIFileName, "Settings", "Versions")

            ' The string is converted to Boolean, so the entry must read True or False.
            AutoStartINI = UCase(ReadIniValue(INIFileName, "Settings", "AutoStart"))

            RunMinimizedINI = UCase(ReadIniValue(INIFileName, "Settings", "RunMinimized"))
            ' Starts minimized only when both flags are set.
            If AutoStartINI And RunMinimizedINI Then
                TRNMirror.WindowState = FormWindowState.Minimized
            End If

            If Directory.Exists(TRNMirror.N1MMDirTextBox.Text) Then TRNMirror.TRNFileSystemWatcher.Path = TRNMirror.N1MMDirTextBox.Text

        Else

            ' Strips the executable name, so the executable's own folder is watched.
            TRNMirror.N1MMDirTextBox.Text = ResolvePath(Application.ExecutablePath) ' set up to watch the current path
            TRNMirror.TRNFileSystemWatcher.Path = ResolvePath(Application.ExecutablePath)
            TRNMirror.MirrorDirTextBox.Text = "" ' requires action on part of the user
            TRNMirror.TRNFileSystemWatcher.Filter = "*.TRN"
            TRNMirror.EventRadioButton.Checked = True
            TRNMirror.TimeRadioButton.Checked = False
            VersionCountINI = 0
            AutoStartINI = True
            RunMinimizedINI = False
        End If

        ' standard action to start monitoring whatever the folder is.  

        If Directory.Exists(TRNMirror.N1MMDirTextBox.Text) Then TRNMirror.TRNFileSystemWatcher.Path = TRNMirror.N1MMDirTextBox.Text ' set up to monitor this path
    End Sub

    Public Sub ReadIniVersionCount(ByVal INIFileName As String) ' only reads the revision counter. Otherwise, rewrite the INI file from the base values.
        If File.Exists(INIFileName) Then
            ' Only the counter is refreshed. The other settings keep their current on-screen
            ' values.
            VersionCountINI = ReadIniValue(INIFileName, "Settings", "Versions")
        End If
    End Sub

    Public Sub WriteIniFile(ByVal INIFileName As String)
        ' N1MMDirectory, MirrorDirectory, FileFilter, EventBased, TimeBased, Minutes, Mirrors, Autostart, RunMinimized
        ' this just rewrites the whole file from scratch based upon the current settings
        ' #0 = current .trn
        ' #1 = immediate prior .trn, ... down to # = versions kept
        Using sw As StreamWriter = New StreamWriter(INIFileName) ' Recreate INI file
            sw.WriteLine("//-----------------------------------------------------------------------------")
            sw.WriteLine("// TRN_Mirror INI file   by BELVOVO")
            sw.WriteLine("// VALID ENTRIES ----- ")
            sw.WriteLine("//    N1MMDirectory path: Example C:\N1MM LOGGER")
            sw.WriteLine("//    MirrorDirectory: mirror file path. Example G:\BACKUP")
            sw.WriteLine("//    FileFilter: wild-card TRN suffix. Files to watch for changes. Example *.TRN")
            sw.WriteLine("//    EventBased: True or False (must be opposite of Time-based setting)")
            sw.WriteLine("//    TimeBased: True or False (must be opposite of Event-based setting)")
            sw.WriteLine("//    Minutes: time interval, a number from 1 to 1000")
            sw.WriteLine("//    Mirrors: number of mirrors to keep, a number from 1 to 10000")
            sw.WriteLine("//    Versions: last version count used, a number from 1 to 10000")
            sw.WriteLine("//    Autostart: automatically start the program upon launch, True or False")
            sw.WriteLine("//    RunMinimized: If AutoStart = True, then start the window program minimized, True or False")
            sw.WriteLine("//-----------------------------------------------------------------------------")
            sw.WriteLine("[Settings]")
            sw.WriteLine("N1MMDirectory=" & TRNMirror.N1MMDirTextBox.Text)
            sw.WriteLine("MirrorDirectory=" & TRNMirror.MirrorDirTextBox.Text)
            sw.WriteLine("FileFilter=" & TRNMirror.TRNFileSystemWatcher.Filter)
            ' Booleans are written as True/False, which ReadIniFile matches after upper-casing
            ' them to "TRUE".
            sw.WriteLine("EventBased=" & TRNMirror.EventRadioButton.Checked)
            sw.WriteLine("TimeBased=" & TRNMirror.TimeRadioButton.Checked)
            sw.WriteLine("Minutes=" & TRNMirror.TimeNumericUpDown.Value)
            sw.WriteLine("Mirrors=" & TRNMirror.VersionNumericUpDown.Value)
            sw.WriteLine("Versions=" & VersionCountINI)
            sw.WriteLine("AutoStart=" & AutoStartINI)
            sw.WriteLine("RunMinimized=" & RunMinimizedINI)
            ' This trailing line starts with "//" and has no "name=", so ReadIniValue skips it.
            sw.WriteLine("//----------------------------  INI file written " & Convert.ToString(DateTime.Now))
        End Using
    End Sub

    Public Sub TRNFileManager(ByVal SourceFileName As String)
        Dim LastBackslashPos As Integer
        Dim MirrorFileName As String
        Dim DropDirectory As String
        ' manage the backup copies
        ' set MirrorFileName to the file name + version number + file type
        If File.Exists(SourceFileName) And TRNFileChanged = True Then

            ' The number is taken before the copy, so each change gets a new number.
            VersionCountINI = VersionCountINI + 1 ' increment the version count for a new file name, but keep the last index if there was no change for an interval count

            ' establish the directory without any trailing backslash
            LastBackslashPos = TRNMirror.MirrorDirTextBox.Text.LastIndexOf("\")
            ' Only a trailing backslash is removed. For example, "G:\BACKUP\" becomes "G:\BACKUP".
            If LastBackslashPos = TRNMirror.MirrorDirTextBox.Text.Length - 1 Then
                DropDirectory = TRNMirror.MirrorDirTextBox.Text.Substring(0, LastBackslashPos)
            Else
                DropDirectory = TRNMirror.MirrorDirTextBox.Text
            End If
            ' The name is built from TRNFileName, not SourceFileName. For example, TRNFileName
            ' "C:\N1MM LOGGER\VT.TRN" at count 33 gives "G:\BACKUP\VT(33).TRN".
            MirrorFileName = DropDirectory & "\" & ResolveFilePrefix(TRNFileName) & "(" & VersionCountINI & ")" & ResolveFileSuffix(TRNFileName)

            TRNMirror.MirrorFileNameTextBox.Text = "Latest mirror file: " & MirrorFileName
            TRNMirror.MirrorFileNameTextBox.Refresh()
            ' An existing copy with the same number is overwritten. The INI rewrite comes after
            ' the copy and stores the new count in "<prefix>(0).ini" in the mirror folder.
            File.Copy(SourceFileName, MirrorFileName, True)

            ' update the ini file then too
            WriteIniFile(TRNMirror.MirrorDirTextBox.Text & "\" & ResolveFilePrefix(TRNFileName) & "(0).ini")

            ' delete any files that are older than the last version
            ' for example, if the number of versions to be kept is 5, then during the 33rd sequential version, delete the file named "FileName(28).*"
            ' developer notes : FilePrefix changes from UFNFILE to VT to VA
            '                        : FileSuffix changes from .UFN to .TRN to .TRN to .TRN
            ' for the initial .TRN, VersionCountINI = 1 and do nothing

            If TRNMirror.VersionNumericUpDown.Value > 0 Then ' always keep the last one
                ' Only the single number that falls out of the window is deleted. For the first
                ' few copies the number is zero or negative, and no file matches.
                MirrorFileName = DropDirectory & "\" & ResolveFilePrefix(TRNFileName) & "(" & VersionCountINI - TRNMirror.VersionNumericUpDown.Value & ")" & ResolveFileSuffix(TRNFileName)
                If File.Exists(MirrorFileName) Then File.Delete(MirrorFileName)
            End If
            UnchangedIntervalCount = 0
            TRNFileChanged = False
            TRNMirror.VersionNumberTextBox.Text = Convert.ToString(TimeofLastEvent) & "  (waiting for next " & TRNMirror.TRNFileSystemWatcher.Filter & " file change)" ' set display text waiting for next change

        Else ' no new version
            ' Reached when the source is missing or no change has been flagged since the last
            ' copy. The count resets only after a copy.
            UnchangedIntervalCount = UnchangedIntervalCount + 1
            TRNMirror.VersionNumberTextBox.Text = Convert.ToString(TimeofLastEvent) & "  (no change in last " & UnchangedIntervalCount & " timed intervals)" ' set display text waiting for next change
        End If
    End Sub

    Public Function ResolveFileName(ByVal FullPathFileName As String)
        ' Splits the fully qualified file name to return the file name without the path
        Dim Pos As Integer
        Dim FileNameOnly As String
        ' For example, "C:\A\VT.TRN" gives "VT.TRN". A name with no backslash is returned
        ' unchanged.
        Pos = FullPathFileName.LastIndexOf("\")
        If Pos < 0 Then ' no backslashes
            FileNameOnly = FullPathFileName.Substring(0)
        Else
            FileNameOnly = FullPathFileName.Substring(Pos + 1) ' drop all the sub-directory backslashes
        End If
        Return FileNameOnly
    End Function

    Public Function ResolveFilePrefix(ByVal FullPathFileName As String)
        'Splits the fully qualified file name to return the file name without the path and without the suffix. ex: .TRN

        Dim Pos As Integer
        Dim FilePrefix As String
        Pos = FullPathFileName.LastIndexOf(Path.DirectorySeparatorChar)
        If Pos < 0 Then
            FilePrefix = FullPathFileName.Substring(0)
        Else
            FilePrefix = FullPathFileName.Substring(Pos + 1) ' drop all the sub-directory backslashes
        End If
        ' The path is stripped first, so a dot in a folder name is ignored. For example, "a.b.TRN"
        ' gives "a.b".
        Pos = FilePrefix.LastIndexOf(".")
        If Pos < 0 Then
            FilePrefix = FilePrefix.Substring(0)
        Else
            FilePrefix = FilePrefix.Substring(0, Pos) ' Drop the file type
        End If


        Return FilePrefix

    End Function

    Public Function ResolveFileSuffix(ByVal FileName As String)
        Dim Pos As Integer
        Dim FileSuffix As String
        ' Keeps the dot. For example, "VT.TRN" gives ".TRN", and a name with no dot comes back
        ' whole.
        Pos = FileName.LastIndexOf(".")
        If Pos < 0 Then  ' no dots
            FileSuffix = FileName.Substring(0)
        Else
            FileSuffix = FileName.Substring(Pos)
        End If
        Return FileSuffix
    End Function


    Public Function ResolvePath(ByVal FullPathFileName As String)
        Dim Pos As Integer
        Dim DirectoryPath As String
        ' For example, "C:\Tools\trn.exe" gives "C:\Tools" with no trailing backslash.
        Pos = FullPathFileName.LastIndexOf(Path.DirectorySeparatorChar)
        If Pos < 0 Then ' no backslashes
            DirectoryPath = FullPathFileName.Substring(0)
        Else
            DirectoryPath = FullPathFileName.Substring(0, Pos)
        End If
        Return DirectoryPath
    End Function

End Module
