''' <summary>
''' Tests what survives a restart and how the settings sub-menu ticks items. Menu items, their file
''' locations and user-own entries are saved through the form's closing handler, then reloaded into
''' a fresh Form1. The sub-menu test clicks a group checkbox and then Select All. The last test
''' checks that ac3_pro_version stays 1 under the registry values it sets.
''' </summary>
Public Class StartupTests
    <Fact>
    Public Sub MenuAndUserOwnItemsSurviveARestart()
        Dim f = NewDataFolder()
        f.CLB_MenuItems.Items.Add("BROWSERS>WEB>CACHE>", True)
        ' Each menu item's location sits at the same index in CLB_FileLocation.
        f.CLB_FileLocation.Items.Add("|/tmp/web")
        f.CLB_MenuItems.Items.Add("SYSTEM>TEMP>FILES>", False)
        f.CLB_FileLocation.Items.Add("|/tmp")
        f.CLB_userown.Items.Add("DATA>File>/tmp/a>*.log>", True)
        f.CLB_userown.Items.Add("DATA>Registry>HKEY_CURRENT_USER\Software\X>v>", False)
        SaveOnClose(f)

        Atomic_Cleaner_2.My.MyProject.Forms.Form1 = Nothing
        load_menu_lists()
        f = Atomic_Cleaner_2.My.MyProject.Forms.Form1
        ' USER OWN ITEMS> is added after the saved items on load, and the third check state shows
        ' it ticked.
        Assert.Equal({"BROWSERS>WEB>CACHE>", "SYSTEM>TEMP>FILES>", "USER OWN ITEMS>"}, f.CLB_MenuItems.Items.Cast(Of String)())
        Assert.Equal({True, False, True}, {f.CLB_MenuItems.GetItemChecked(0), f.CLB_MenuItems.GetItemChecked(1), f.CLB_MenuItems.GetItemChecked(2)})
        Assert.Equal("|/tmp", f.CLB_FileLocation.Items(1))
        Assert.Equal({"DATA>File>/tmp/a>*.log>", "DATA>Registry>HKEY_CURRENT_USER\Software\X>v>"}, f.CLB_userown.Items.Cast(Of String)())
        Assert.True(f.CLB_userown.GetItemChecked(0))
        Assert.False(f.CLB_userown.GetItemChecked(1))
    End Sub

    <Fact>
    Public Sub GroupBoxAndSelectAllTickAndUntickTheirItems()
        Dim f = NewDataFolder()
        build_font()
        f.CLB_MenuItems.Items.AddRange({"SYSTEM>TEMP>FILES>", "SYSTEM>TEMP>LOGS>"})
        ' Builds checkboxes for the items under SYSTEM>. The single panel holds the group checkbox
        ' named Settings CheckBox.
        settings_build_sub_menu("SYSTEM>")
        Dim group = f.Panel_Start_Right.Controls.OfType(Of Panel)().Single().Controls("Settings CheckBox")
        CallPrivate(group, "OnClick", EventArgs.Empty)
        Assert.Equal(2, f.CLB_MenuItems.CheckedItems.Count)
        Assert.StartsWith("2 Currently Selected Items", f.Label_selected.Text)
        Dim selectAll = f.Panel_Start_Right.Controls.OfType(Of CheckBox)().Single(Function(c) c.Text = "Select All")
        CallPrivate(selectAll, "OnClick", EventArgs.Empty)
        ' Two clicks toggle Select All on and then off, so no item is left ticked.
        CallPrivate(selectAll, "OnClick", EventArgs.Empty)
        Assert.Equal(0, f.CLB_MenuItems.CheckedItems.Count)
    End Sub

    <Fact>
    Public Sub ShippedKeysGiveNoProVersion()
        NewDataFolder()
        ' Date Pro is set to a past date and Licence is removed, then set empty. In both states
        ' ac3_pro_version is expected to stay 1.
        My.Computer.Registry.SetValue(acdb_registry_path, "Date Pro", New Date(2014, 1, 1).ToShortDateString)
        ' DeleteValue with False does not throw when Licence is already absent.
        My.Computer.Registry.CurrentUser.OpenSubKey("Software\LannoVan\Atomic Cleaner", True).DeleteValue("Licence", False)
        check_if_pro_version()
        Assert.Equal(1, ac3_pro_version)
        My.Computer.Registry.SetValue(acdb_registry_path, "Licence", "")
        check_if_pro_version()
        Assert.Equal(1, ac3_pro_version)
    End Sub
End Class
