' The rules that the jobs rest on.
Module RuleTests
    Public Sub ReadIniValueFindsTheFirstNameInItsSection()
        Dim ini = Path.Combine(WorkDir, "rules.ini")
        ' Expecting "Five" shows that section and name match in any case, that lines outside the
        ' section, after // or after a leading space are skipped, and that the search stops at the
        ' first match.
        File.WriteAllLines(ini, {"Minutes=1", "[Other]", "Minutes=2", "[SETTINGS]", "// Minutes=3", " Minutes=4", "minutes=Five", "Minutes=6", "[Next]", "Mirrors=7"})
        Check(ReadIniValue(ini, "settings", "MINUTES") = "Five", "the first match in the section, in any case, the value's case kept")
        ' Mirrors=7 lies after [Next], so the section ends at the next header.
        Check(ReadIniValue(ini, "Settings", "Mirrors") = "", "a name outside the section is not found")
        Check(ReadIniValue(ini, "Missing", "Minutes") = "", "a missing section")
    End Sub

    Public Sub FileNameSplits()
        Dim sep = Path.DirectorySeparatorChar
        Dim full = sep & "logs.d" & sep & "VT.TRN"
        ' A bare name with no separator comes back unchanged.
        Check(ResolvePath(full) = sep & "logs.d" AndAlso ResolvePath("trn.exe") = "trn.exe", "folder without the name")
        ' Only the last extension is dropped, so "a.b.TRN" gives "a.b".
        Check(ResolveFilePrefix(full) = "VT" AndAlso ResolveFilePrefix("a.b.TRN") = "a.b" AndAlso ResolveFilePrefix("VT") = "VT", "name without folder and type")
        Check(ResolveFileSuffix(full) = ".TRN" AndAlso ResolveFileSuffix("VT") = "VT", "type with its dot")
    End Sub
End Module
