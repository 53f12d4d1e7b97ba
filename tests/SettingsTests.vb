''' <summary>
''' Tests the settings pages: a general checkbox saved to the registry, adding and removing user-own
''' items, the help window, saving of waiting messages, and the licence page. Helpers open pages as
''' a user would, reaching non-public handlers and module methods by reflection. AnswerMessageBox
''' answers modal prompts from a timer, so a handler that asks a question does not block the test.
''' </summary>
Public Class SettingsTests
    ''' <summary>The panel that the User Own Items page's ADD and REMOVE buttons read.</summary>
    Private Function UserOwnPanel(ParamArray parts() As Control) As Panel
        ' The returned panel is not kept. What matters is that the given controls share it as
        ' their parent, which the remove handler reads through its sender.
        Dim p As New Panel
        For Each part In parts
            p.Controls.Add(part)
        Next
        Return p
    End Function

    ''' <summary>Opens the User Own Items page and its add fields, as a click on ADD NEW does.</summary>
    Private Function OpenAddFields(f As Form1) As Control
        build_font()
        build_graphic_bmps()
        f.Show()
        build_userown_page(f.Panel_Start_Right)
        Dim page = f.Panel_Start_Right.Controls("userown_locations")
        ' OnMouseDown is protected, so reflection is used to raise the ADD NEW button's MouseDown
        ' handlers.
        CallPrivate(page.Controls("btnAdd"), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Return page.Controls("AddRemovePanel")
    End Function

    Private Sub CallModule4(name As String, sender As Control)
        ' Module4's handlers are non-public shared methods, invoked here with the sender and no
        ' event arguments.
        GetType(Form1).Assembly.GetType("Atomic_Cleaner_2.Module4").GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {sender, Nothing})
    End Sub

    Private Function SettingsCheckBox(f As Form1, text As String) As CheckBox
        ' Settings checkboxes sit one level down, inside the panels of Panel_Start_Right, and each
        ' caption is expected exactly once.
        Return f.Panel_Start_Right.Controls.Cast(Of Control)().SelectMany(Function(p) p.Controls.Cast(Of Control)()).OfType(Of CheckBox)().Single(Function(c) c.Text = text)
    End Function

    <Fact>
    Public Sub SettingsCheckBoxIsSavedAndShownAgain()
        Dim f = NewDataFolder()
        build_font()
        general_settings()
        ' A click should store Checked under SaveLog. Rebuilding the page must then show the
        ' stored state.
        CallPrivate(SettingsCheckBox(f, "CREATE LOG FILE>"), "OnClick", EventArgs.Empty)
        Assert.Equal("Checked", My.Computer.Registry.GetValue(acdb_registry_path, "SaveLog", ""))
        general_settings()
        Assert.True(SettingsCheckBox(f, "CREATE LOG FILE>").Checked)
    End Sub

    <Fact>
    Public Sub AddRefusesAnEmptyFieldAndKeepsAFileItemAcrossARestart()
        Dim f = NewDataFolder()
        Dim fields = OpenAddFields(f)
        fields.Controls("txt1").Text = "/tmp/logs"
        CType(fields.Controls("btn1"), Button).PerformClick()
        ' With the second field still empty, the add is refused: lbl2 turns red and nothing
        ' reaches CLB_userown.
        Assert.Equal(Drawing.Color.Red, fields.Controls("lbl2").ForeColor)
        Assert.Equal(0, f.CLB_userown.Items.Count)
        fields.Controls("txt2").Text = "*.log"
        CType(fields.Controls("btn1"), Button).PerformClick()
        SaveOnClose(f)
        f.Dispose()
        ' The saved line ends in its tick state, 1, while the reloaded list item carries no such
        ' suffix.
        Assert.Contains("DATA>File>/tmp/logs>*.log>1", File.ReadAllLines(acdb_userown))

        Atomic_Cleaner_2.My.MyProject.Forms.Form1 = Nothing
        load_menu_lists()
        Assert.Equal({"DATA>File>/tmp/logs>*.log>"}, Atomic_Cleaner_2.My.MyProject.Forms.Form1.CLB_userown.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub SwitchingTypeSavesTheTypedItemAndItsTickFollowsTheList()
        Dim f = NewDataFolder()
        Dim fields = OpenAddFields(f)
        CType(fields.Controls("rad1"), RadioButton).Checked = True
        fields.Controls("txt1").Text = "/tmp/logs"
        fields.Controls("txt2").Text = "*.log"
        ' Either radio's handler may ask first; a second question means the first saved nothing.
        Dim answering = AnswerMessageBox(DialogResult.Yes, 2)
        CType(fields.Controls("rad2"), RadioButton).Checked = True
        Assert.Equal({"DATA>File>/tmp/logs>*.log>"}, f.CLB_userown.Items.Cast(Of String)())
        ' Unticking the selected row, as a second click or the space key does, is stored.
        Dim page = fields.Parent
        ' btnAllF is expected to list the file items in the page's clb, where the tick is changed.
        CallPrivate(page.Controls("btnAllF"), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Dim rows = CType(page.Controls("clb"), CheckedListBox)
        rows.SelectedIndex = 0
        rows.SetItemChecked(0, False)
        Assert.False(f.CLB_userown.GetItemChecked(0))
        ' Stopping the timer keeps it from answering a message box in a later test.
        answering.Stop()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub RemovingOneOfTwoItemsInTheSameFolderRemovesThatOne()
        Dim f = NewDataFolder()
        f.CLB_userown.Items.AddRange({"DATA>File>/tmp/x>ab.log>", "DATA>File>/tmp/x>b.log>"})
        Dim rows As New CheckedListBox With {.Name = "CLB_RemoveItem"}
        ' These rows join folder and name with a backslash, while CLB_userown splits them with >.
        ' ab.log and b.log share a suffix, so the removal must match the whole name.
        rows.Items.AddRange({"/tmp/x\ab.log", "/tmp/x\b.log"})
        rows.SetItemChecked(1, True)
        Dim remove As New Button
        UserOwnPanel(rows, remove)
        ' Confirms the removal prompt.
        AnswerMessageBox(DialogResult.Yes)
        CallModule4("btn1_remove_mousedown", remove)
        Assert.Equal({"DATA>File>/tmp/x>ab.log>"}, f.CLB_userown.Items.Cast(Of String)())
        Assert.Equal({"/tmp/x\ab.log"}, rows.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub HelpWindowShowsThePageOfItsTag()
        BuildHelpScreenOrder()
        ' The Tag selects the page. With the order just built, 11 is expected to show
        ' Help_Agreement.
        Dim help As New Form2 With {.Tag = 11}
        help.Show()
        Assert.Equal(Atomic_Cleaner_2.My.Resources.Help_Agreement, help.Controls.OfType(Of TextBox).Single().Text)
        help.Close()
    End Sub

    <Fact>
    Public Sub WaitingMessageOnceSavedIsNotShownAgain()
        NewDataFolder()
        ' A number>text line. Saving is expected to append it, followed by <, to the info messages
        ' file and delete the temp file.
        File.WriteAllText(BGW_tempfile, "3>Found Something" & vbCrLf)
        save_BGW_tempfile()
        Assert.False(File.Exists(BGW_tempfile))
        Assert.StartsWith("3>Found Something<", File.ReadAllText(acdb_infomessages))
    End Sub

    <Fact>
    Public Sub ReinstallGivesTheCodeBoxAndAnInventedCodeIsRefused()
        Dim f = NewDataFolder()
        ' Empty Licence and Date Pro values are set before the licence page is built.
        My.Computer.Registry.SetValue(acdb_registry_path, "Licence", "")
        My.Computer.Registry.SetValue(acdb_registry_path, "Date Pro", "")
        build_font()
        build_licence_page()
        ClickLicenceEntry(f, "Reinstall atomiccleaner3 PRO Licence.>")
        Assert.Equal(1, ac3_pro_version)
        ' A made-up code is typed in. After COMPLETE UPGRADE and a fresh check, ac3_pro_version
        ' must still be 1.
        f.Panel_Start_Right.Controls("TBLicence").Text = "ABCD-1234-EFGH"
        ClickLicenceEntry(f, "COMPLETE UPGRADE.>")
        check_if_pro_version()
        Assert.Equal(1, ac3_pro_version)
    End Sub

    Private Sub ClickLicenceEntry(f As Form1, name As String)
        Dim entry = f.Panel_Start_Right.Controls(name)
        ' All licence entries share one non-public Module7 handler, which takes the clicked entry
        ' as its sender.
        GetType(Form1).Assembly.GetType("Atomic_Cleaner_2.Module7").GetMethod("licence_panel_control_mousedown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {entry, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub
End Class
