''' <summary>
''' Tests the analyse and clean runs over database areas. TwoAreas sets up a ticked area holding two
''' 5-byte files and an unticked area holding one 3-byte file. Each test then checks what the run
''' counts, removes and reports in Label_RunFinished. Further cases cover a skip exclusion, a
''' leading environment-variable path whose rest holds a percent sign, a stop during a run, and a
''' user-own registry value.
''' </summary>
Public Class ScanTests
    ''' <summary>
    ''' Set by TwoAreas or by the test itself. NewDataFolder gives each test a fresh Form1.
    ''' </summary>
    Private f As Form1
    Private selectedFolder, unselectedFolder As String

    ''' <summary>A ticked area with two files and an unticked one with one, both in the database.</summary>
    Private Sub TwoAreas(ParamArray extra() As String)
        f = NewDataFolder()
        selectedFolder = NewFolder()
        unselectedFolder = NewFolder()
        File.WriteAllText(Path.Combine(selectedFolder, "a.tmp"), "12345")
        File.WriteAllText(Path.Combine(selectedFolder, "b.tmp"), "12345")
        File.WriteAllText(Path.Combine(unselectedFolder, "c.tmp"), "123")
        ' Any extra lines are appended to the ticked area's definition only.
        WriteDatabase(FolderArea("APPS>ONE>CACHE>", selectedFolder, extra).Concat(FolderArea("APPS>TWO>CACHE>", unselectedFolder)).ToArray())
        f.CLB_for_cleaning.Items.Add("APPS>ONE>CACHE>", True)
        f.CLB_for_cleaning.Items.Add("APPS>TWO>CACHE>", False)
    End Sub

    <Fact>
    Public Sub AnalyseCountsTheSelectedAreaAndRemovesNothing()
        TwoAreas()
        f.run_analyse()
        ' The two 5-byte files total 10 bytes, and 10/1024 ≈ 0.0098 KB shows as 0.01 KB. The
        ' unselected 3-byte file rounds to 0.00 KB.
        Assert.StartsWith("Analyse Finished: 1 Areas, 2 Files, 0.01 KB, 0 Registry Values Found.", f.Label_RunFinished.Text)
        Assert.Contains("APPS>TWO>CACHE>  1 Files (0.00 KB), 0 Registry Values Found In An Unselected Area", f.Label_RunFinished.Text)
        Assert.Equal(2, Directory.GetFiles(selectedFolder).Length)
        ' Analyse is expected to write a Last Scan value to the program's registry key.
        Assert.NotEqual("", My.Computer.Registry.GetValue(acdb_registry_path, "Last Scan", ""))
    End Sub

    <Fact>
    Public Sub CleanRemovesTheSelectedAreaOnly()
        TwoAreas()
        f.run_clean()
        Assert.Empty(Directory.GetFiles(selectedFolder))
        Assert.Single(Directory.GetFiles(unselectedFolder))
        Assert.StartsWith("Clean Finished: 1 Areas, 2 Files", f.Label_RunFinished.Text)
    End Sub

    <Fact>
    Public Sub SkipExclusionKeepsItsFile()
        ' The extra definition line is a skip rule for b.tmp, so only a.tmp may go.
        TwoAreas("skip=FILE|b.tmp")
        f.run_clean()
        Assert.Equal({"b.tmp"}, Directory.GetFiles(selectedFolder).Select(Function(x) Path.GetFileName(x)))
    End Sub

    <Fact>
    Public Sub LeadingPathVariableIsResolvedWhenTheRestHoldsAPercentSign()
        f = NewDataFolder()
        Dim folder = Path.Combine(NewFolder(), "A%B")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "a.tmp"), "x")
        Environment.SetEnvironmentVariable("AC2TESTS", Path.GetDirectoryName(folder))
        ' %AC2TESTS% should expand to the parent folder, while the literal % in A%B stays part of
        ' the folder name.
        WriteDatabase("AppName=APPS>ONE>CACHE>", "C-ForR=F", "GetFromReg=N", "FBuiltIn=Empty", "FPath1=%AC2TESTS%\A%B", "FileName=*.tmp", "IncSub=N")
        f.CLB_for_cleaning.Items.Add("APPS>ONE>CACHE>", True)
        f.run_clean()
        Assert.Empty(Directory.GetFiles(folder))
    End Sub

    <Fact>
    Public Sub StopEndsTheRunAfterTheCurrentArea()
        TwoAreas()
        ' Both areas are now ticked. The handler clicks stop as soon as the current label shows an
        ' item count, so the second area's file must survive.
        f.CLB_for_cleaning.SetItemChecked(1, True)
        AddHandler f.Label_Run_Current.TextChanged, Sub() If f.Label_Run_Current.Text.Contains("Items Count") Then CallPrivate(f, "Label_stop_Click", f, EventArgs.Empty)
        f.run_clean()
        Assert.Single(Directory.GetFiles(unselectedFolder))
        Assert.StartsWith("Clean Stopped", f.Label_RunFinished.Text)
    End Sub

    <Fact>
    Public Sub UserOwnRegistryValueIsFoundThenCleaned()
        f = NewDataFolder()
        ' A random subkey keeps runs from colliding. The user-own entry format is
        ' DATA>Registry>key>value>.
        Dim key = "HKEY_CURRENT_USER\Software\AC2Tests\" & Path.GetRandomFileName()
        My.Computer.Registry.SetValue(key, "leftover", "x")
        f.CLB_userown.Items.Add("DATA>Registry>" & key & ">leftover>", True)
        f.CLB_for_cleaning.Items.Add("USER OWN ITEMS>", True)
        f.run_analyse()
        Assert.Contains("1 Registry Values Found", f.Label_RunFinished.Text)
        ' Analyse must leave the value in place; only the clean removes it.
        Assert.Equal("x", My.Computer.Registry.GetValue(key, "leftover", Nothing))
        f.run_clean()
        Assert.Contains("1 Registry Values Removed", f.Label_RunFinished.Text)
        Assert.Null(My.Computer.Registry.GetValue(key, "leftover", Nothing))
    End Sub
End Class
