''' <summary>
''' Tests detection of installed programs: which database areas become menu items when their folder
''' exists, how the background check records a newly found area for the next start, and how a
''' stopped check resumes from saved progress. Each test builds its own data folder and database. A
''' restart is simulated by clearing the Form1 default instance and reloading the menu lists.
''' </summary>
Public Class ProgramsTests
    <Fact>
    Public Sub CheckNowMenusOnlyTheAreaWhoseFolderExists()
        Dim f = NewDataFolder()
        Dim found = NewFolder()
        ' The second area points to a folder that is never created, so only the first should be
        ' listed. USER OWN ITEMS> is expected to follow it.
        WriteDatabase(FolderArea("APPS>FOUND>CACHE>", found).Concat(FolderArea("APPS>MISSING>CACHE>", found & "/none")).ToArray())
        f.CFP_detect_installed_programs()
        Assert.Equal({"APPS>FOUND>CACHE>", "USER OWN ITEMS>"}, f.CLB_MenuItems.Items.Cast(Of String)())
        ' File locations carry a leading bar. Separators are normalised so the comparison holds
        ' with either slash.
        Assert.Equal("|" & found & "/", Replace(f.CLB_FileLocation.Items(0), "\", "/"))
    End Sub

    <Fact>
    Public Sub BackgroundCheckFindsANewAreaThatTheNextStartShowsAsNew()
        Dim f = NewDataFolder()
        WriteDatabase(FolderArea("APPS>OLD>CACHE>", NewFolder()).Concat(FolderArea("APPS>NEW>CACHE>", NewFolder())).ToArray())
        f.CLB_MenuItems.Items.Add("APPS>OLD>CACHE>", True)
        f.CLB_FileLocation.Items.Add("|x")
        RunBackgroundCheck(f, False)
        RunBackgroundCheck(f, False)
        Assert.Contains("6>Found New Menu Item APPS>NEW>CACHE>", File.ReadAllText(BGW_tempfile))
        SaveOnClose(f)

        ' Clearing the default instance makes load_menu_lists build a fresh Form1 from the saved
        ' files, as a restart would.
        Atomic_Cleaner_2.My.MyProject.Forms.Form1 = Nothing
        load_menu_lists()
        f = Atomic_Cleaner_2.My.MyProject.Forms.Form1
        Dim index = f.CLB_MenuItems.Items.IndexOf("APPS>NEW>CACHE>")
        Assert.False(f.CLB_MenuItems.GetItemChecked(index))
        Assert.Equal({"APPS>NEW>CACHE>"}, f.CLB_NewMenuItems.Items.Cast(Of String)())
        Assert.Single(f.CLB_MenuItems.Items.Cast(Of String)(), "APPS>NEW>CACHE>")
        Assert.False(File.Exists(acdb_menuitems_new))
    End Sub

    <Fact>
    Public Sub StoppedCheckResumesAfterItsLastItem()
        Dim f = NewDataFolder()
        WriteDatabase(FolderArea("APPS>FIRST>CACHE>", NewFolder()).Concat(FolderArea("APPS>SECOND>CACHE>", NewFolder())).ToArray())
        ' The saved progress marks item 0 as the last one done and the list as unfinished. The
        ' resumed check is therefore expected to cover only the second area and record 1 as its
        ' last item.
        File.WriteAllLines(BGW_savedatafile, {"AtomicCleaner2", "", "Save Data From Search For Programs", "", "Last Item Number=0", "List Completed=False"})
        RunBackgroundCheck(f, True)
        Assert.Equal({"APPS>SECOND>CACHE>"}, CFP_myApps)
        Assert.Equal(1, CFP_lastitem)
    End Sub
End Class
