''' <summary>The Pro tools run behind the licence check: each test sets the PRO state itself.</summary>
Public Class ToolsTests
    <Fact>
    Public Sub ToolsMenuListsTheFourToolsAndAFolder()
        Dim f = NewDataFolder()
        ' ac3_pro_version is set to 2 before the menu is built, so the tools are listed.
        ac3_pro_version = 2
        build_font()
        build_ac3_tools_menu()
        ' Each row is a panel whose lblL label carries its caption. A caption ending in > is the
        ' folder row.
        Dim rows = f.Panel_Start_Right.Controls.OfType(Of Panel)().Select(Function(p) p.Controls("lblL").Text).ToList()
        Assert.Equal({"System>", "Vault", "Searcher", "Mapper"}, rows)
        ' A click on the folder row's panel goes into the folder.
        GetType(Form1).Assembly.GetType("Atomic_Cleaner_2.Module8").GetMethod("btn_mousedown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {f.Panel_Start_Right.Controls.OfType(Of Panel)().First(), EventArgs.Empty})
        ' Inside the folder, a Level <System> row comes first, followed by the folder's tool.
        Assert.Equal({"Level <System>", "Hibernation"}, f.Panel_Start_Right.Controls.OfType(Of Panel)().Select(Function(p) p.Controls("lblL").Text))
    End Sub

    <Fact>
    Public Sub FileMovedIntoTheVaultByACleanIsRestored()
        Dim f = NewDataFolder()
        ac3_pro_version = 2
        Dim folder = NewFolder()
        Dim file = Path.Combine(folder, "a.tmp")
        IO.File.WriteAllText(file, "x")
        WriteDatabase(FolderArea("APPS>ONE>CACHE>", folder))
        f.CLB_for_cleaning.Items.Add("APPS>ONE>CACHE>", True)
        ' This registry value, under its exact name, makes the clean move deleted files into the
        ' vault. That is what lets the file be restored below.
        My.Computer.Registry.SetValue(acdb_registry_path, "Deleted Items Will Be Moved To A Vault. Only Available In PRO Version ", "Checked")
        f.run_clean()
        Assert.False(IO.File.Exists(file))
        ' A line that is no record is passed over.
        IO.File.AppendAllText(my_vault_datafile, "x" & vbCrLf)
        Dim vault As New Form5
        vault.Show()
        ' The clean run appears as one vault entry ending in < 1 Items >.
        Assert.EndsWith("< 1 Items >", vault.CheckedListBox1.Items(0))
        vault.CheckedListBox1.SetItemChecked(0, True)
        ' Button3 is expected to restore the ticked entry to its former path.
        CallPrivate(vault, "Button3_Click", vault.Button3, EventArgs.Empty)
        vault.Close()
        Assert.True(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub SearcherFindsEmptyFoldersZeroLengthFilesAndDuplicatedNames()
        NewDataFolder()
        Dim folder = NewFolder()
        ' The folder gets an empty subfolder, a zero-length file, and dup.txt at two levels, so
        ' each search result has a known answer.
        Directory.CreateDirectory(Path.Combine(folder, "empty"))
        IO.File.WriteAllText(Path.Combine(folder, "zero.txt"), "")
        IO.File.WriteAllText(Path.Combine(folder, "full.txt"), "x")
        IO.File.WriteAllText(Path.Combine(folder, "dup.txt"), "x")
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        IO.File.WriteAllText(Path.Combine(folder, "sub", "dup.txt"), "x")
        Dim searcher As New Form6
        searcher.Show()
        ' A second click on the selected drive ticks it, and a third unticks it.
        Dim drives = searcher.pnl1_CheckedListBox1
        drives.SelectedIndex = 0
        drives.SetItemChecked(0, True)
        ' OnMouseUp runs the drive list's click logic. A ticked drive is expected to be copied
        ' into pnl1_ListBox2.
        CallPrivate(drives, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal({drives.Items(0)}, searcher.pnl1_ListBox2.Items.Cast(Of Object)())
        drives.SetItemChecked(0, False)
        CallPrivate(drives, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Empty(searcher.pnl1_ListBox2.Items)
        ' The test folder is searched instead of a whole drive.
        searcher.pnl1_ListBox2.Items.Add(folder)
        ' The first three options are ticked. The results checked below are empty folders,
        ' zero-length files and duplicated names.
        searcher.pnl2_CheckedListBox2.SetItemChecked(0, True)
        searcher.pnl2_CheckedListBox2.SetItemChecked(1, True)
        searcher.pnl2_CheckedListBox2.SetItemChecked(2, True)
        CallPrivate(searcher, "pnl3_Button3_Click", searcher, EventArgs.Empty)
        ' The search runs on BackgroundWorker1. Pumping messages lets its completion events run,
        ' with a 60-second limit.
        Dim until = Now.AddSeconds(60)
        Do While searcher.BackgroundWorker1.IsBusy And Now < until
            Application.DoEvents()
        Loop
        CallPrivate(searcher, "pnl5_Button1_Click", searcher, EventArgs.Empty)
        CallPrivate(searcher, "pnl5_Button2_Click", searcher, EventArgs.Empty)
        ' Separators are normalised and any trailing slash is trimmed before comparing.
        Assert.Equal({Path.Combine(folder, "empty")}, searcher.pnl5_ListBox_emptyfolders.Items.Cast(Of String)().Select(Function(x) Replace(x, "\", "/").TrimEnd("/"c)))
        Assert.Equal({Path.Combine(folder, "zero.txt")}, searcher.pnl5_ListBox_zerofiles.Items.Cast(Of String)().Select(Function(x) Replace(x, "\", "/")))
        ' The details of a duplicated name still list a copy deleted since the search.
        CallPrivate(searcher, "pnl5_Button3_Click", searcher, EventArgs.Empty)
        ' D is expected to select names beginning with D, giving the one dup.txt row with a count
        ' of 0002.
        searcher.pnl5_pnl2_ListBox1.SelectedItem = "D"
        CallPrivate(searcher, "pnl5_pnl2_Button1_Click", searcher, EventArgs.Empty)
        Assert.Equal({"0002 Files   >   dup.txt"}, searcher.pnl5_pnl2_ListBox2.Items.Cast(Of String)())
        searcher.pnl5_pnl2_ListBox2.SelectedIndex = 0
        IO.File.Delete(Path.Combine(folder, "sub", "dup.txt"))
        CallPrivate(searcher, "pnl5_pnl2_Button2_Click", searcher, EventArgs.Empty)
        ' Both copies are still listed, even though one was deleted after the search.
        Assert.Equal(2, searcher.pnl5_pnl3_ListView1.Items.Count)
        searcher.Close()
    End Sub

    <Fact>
    Public Sub MapperListsSubfoldersLargestFirst()
        NewDataFolder()
        Dim folder = NewFolder()
        Directory.CreateDirectory(Path.Combine(folder, "small"))
        Directory.CreateDirectory(Path.Combine(folder, "big", "inner"))
        ' New Byte(1048575) is 1,048,576 bytes, 1.00 MB. The 3,145,728-byte file nested under big
        ' counts as 3.00 MB, so big comes first.
        IO.File.WriteAllBytes(Path.Combine(folder, "small", "a"), New Byte(1048575) {})
        IO.File.WriteAllBytes(Path.Combine(folder, "big", "inner", "b"), New Byte(3145727) {})
        Dim mapper As New acmapper_Form1
        mapper.map_folder(folder)
        Assert.Equal({"3.00 MB   " & Path.Combine(folder, "big"), "1.00 MB   " & Path.Combine(folder, "small")}, mapper.ListBox1.Items.Cast(Of String)())
    End Sub
End Class
