Partial Public Class Form1

    ''' <summary>
    ''' The rest of start-up, once Form1_Load has run: the update check while the splash is up,
    ''' the start page, then the waiting messages.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        check_for_update()
        build_option_buttons()
        build_currently_selected()
        SplashScreen1.Close()
        BGW_show_msg(1000)
    End Sub

    ''' <summary>
    ''' Opens a key given with its hive name first, as C-RegPath holds it, or gives Nothing.
    ''' </summary>
    Private Function open_registry_key(ByVal regpath As String, ByVal writable As Boolean) As Microsoft.Win32.RegistryKey
        ' Any hive name other than the three below, including HKEY_CURRENT_USER, falls back to
        ' CurrentUser, and the name is compared in upper case. Example:
        ' "HKEY_LOCAL_MACHINE\Software\X" selects LocalMachine and opens "Software\X".
        Dim hive As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser
        ' A "\" is appended before the search, so InStr still finds a separator when regpath has
        ' no backslash, and the whole string is then read as the hive name.
        Select Case UCase(Mid(regpath, 1, InStr(regpath & "\", "\") - 1))
            Case "HKEY_LOCAL_MACHINE" : hive = My.Computer.Registry.LocalMachine
            Case "HKEY_CLASSES_ROOT" : hive = My.Computer.Registry.ClassesRoot
            Case "HKEY_USERS" : hive = My.Computer.Registry.Users
        End Select
        Try
            ' OpenSubKey gives Nothing for a key that does not exist. An exception, such as denied
            ' access, also gives Nothing, so callers treat both cases as "not present".
            Return hive.OpenSubKey(Mid(regpath, InStr(regpath & "\", "\") + 1), writable)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Analyse, or Clean with CA_TrueIsClean: each area of CLB_for_cleaning in turn, its
    ''' definitions decoded and handed to clean_analyse_selector, "USER OWN ITEMS>" to userownitems.
    ''' Only ticked areas are cleaned; the others are counted as unselected.
    ''' </summary>
    Public Sub analyse()
        Dim i As Integer
        ' ReDim with n makes n+1 slots, so every area index from 0 to n-1 has a counter.
        ' build_results_page later reads these slots by the same index.
        Dim n As Integer = CLB_for_cleaning.Items.Count
        ' The definitions file is read once per run, and then every block is searched again for
        ' each area.
        Dim blocks = read_definitions()
        ' Both flags are cleared so that a Stop or Skip click from an earlier run does not end
        ' this one.
        stop_search = False
        skip_search = False
        ReDim checked_paths(0)
        ' ReDim without Preserve zeroes every counter. get_registry_data, among others, adds into
        ' the slot given by counter_selected_number.
        ReDim counter_files_selected_count(n), counter_files_NON_selected_count(n), counter_files_selected_size(n), counter_files_NON_selected_size(n), counter_registry_selected_count(n), counter_registry_NON_selected_count(n)
        ' There are eight empty message slots. build_results_page fills slot 0, and
        ' run_finished_add_message writes only the slots that are not empty.
        ReDim run_finished_infomsg(7)
        ' The logs are appended to, so each run starts them afresh.
        For Each logfile As String In {acdb_FilesSelected, acdb_FilesNonSelected, acdb_RegSelected, acdb_RegNonSelected, acdb_scriptfile, acdb_scriptfile_log}
            ' All six logs are deleted before any area runs. So the script file exists at the end
            ' only if this run wrote it, and the logs read by build_results_page hold only this
            ' run.
            If My.Computer.FileSystem.FileExists(logfile) Then My.Computer.FileSystem.DeleteFile(logfile)
        Next
        For i = 0 To n - 1
            If stop_search Then Exit For
            ' These shared fields tell clean_analyse_selector and get_registry_data which counter
            ' slot to use and whether the area is ticked.
            counter_selected_number = i
            counter_seleceted_for_clean = CLB_for_cleaning.GetItemChecked(i)
            my_vault_areaname = CLB_for_cleaning.Items(i)
            Label_Run_Current.Text = CLB_for_cleaning.Items(i)
            ' This stays below 100 during the loop. Example: with 4 areas, area 2 shows 50. When n
            ' is 0 the loop does not run, so there is no division by zero.
            ProgressBar1.Value = i * 100 / n
            ' Without DoEvents, the Skip and Stop clicks could not set their flags while the loop
            ' runs.
            Application.DoEvents()
            Try
                ' This name must match exactly the last menu item that CFP_search adds.
                If CLB_for_cleaning.Items(i) = "USER OWN ITEMS>" Then
                    userownitems()
                Else
                    For Each block In blocks
                        ' Only the first line of a block is compared. Every block with that
                        ' AppName runs in order, until Stop is clicked.
                        If block(0) = "AppName=" & CLB_for_cleaning.Items(i) And Not stop_search Then
                            ' run_decryptor works on LB_decryptor's items. Afterwards,
                            ' clean_analyse_selector and get_registry_data read the decoded lines
                            ' from that same list.
                            LB_decryptor.Items.Clear()
                            LB_decryptor.Items.AddRange(block.ToArray())
                            run_decryptor(acdb_key)
                            ' A script is written, and run by Clean, only for a ticked area.
                            If DecryptorRunOK And (counter_seleceted_for_clean Or Not LB_decryptor.Items.Contains("runscript=Y")) Then clean_analyse_selector()
                        End If
                    Next
                End If
            Catch ex As Exception
                ' The failure is logged and the loop goes on with the next area, so one bad
                ' definition does not end the run.
                write_error("analyse", CLB_for_cleaning.Items(i), "", ex.Message)
            End Try
        Next
        ' The bar is set full even after a Stop.
        ProgressBar1.Value = 100
        ' The script from all ticked areas runs once, after every area is done, and only on Clean.
        If CA_TrueIsClean And My.Computer.FileSystem.FileExists(acdb_scriptfile) Then
            Try
                ' The whole command after /c is wrapped in one extra pair of quotes. This is
                ' because cmd strips the first and last quote, so both quoted paths survive, and
                ' the script's output is redirected into the script log.
                Dim p As New ProcessStartInfo("cmd", "/c """"" & acdb_scriptfile & """ > """ & acdb_scriptfile_log & """""")
                p.WindowStyle = ProcessWindowStyle.Hidden
                ' WaitForExit blocks until the script ends, so analyse returns only after the
                ' clean is complete.
                Process.Start(p).WaitForExit()
            Catch ex As Exception
                write_error("analyse", acdb_scriptfile, "Unable to run the script", ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The values of C-RegPath: the one named by C_RegKey, or every one with C-AllRegKey=Y. They
    ''' are counted and logged as get_files counts files, and deleted on Clean of a ticked area.
    ''' </summary>
    Private Sub get_registry_data()
        Dim i As Integer
        Dim x As Integer
        Dim line As String
        Dim regpath As String = ""
        Dim regvalue As String = ""
        ' This flag is reset for each definition so that a "Y" from an earlier definition does not
        ' carry over.
        my_search_reg_all_data = False
        For i = 0 To LB_decryptor.Items.Count - 1
            line = LB_decryptor.Items(i)
            ' The key is the text up to and including the first "=", in upper case. A line with no
            ' "=" gives an empty key and matches no case.
            Select Case UCase(Mid(line, 1, InStr(line, "=")))
                Case "C-REGPATH=" : regpath = Mid(line, InStr(line, "=") + 1)
                Case "C_REGKEY=" : regvalue = Mid(line, InStr(line, "=") + 1)
                ' Only "Y", in either case, turns on matching every value.
                Case "C-ALLREGKEY=" : my_search_reg_all_data = UCase(Mid(line, InStr(line, "=") + 1)) = "Y"
            End Select
        Next
        ' The key is opened writable only for Clean of a ticked area. Analyse and unticked areas
        ' open it read-only.
        Dim key As Microsoft.Win32.RegistryKey = open_registry_key(regpath, CA_TrueIsClean And counter_seleceted_for_clean)
        ' If the key is missing or cannot be opened, nothing is counted for this definition.
        If key Is Nothing Then Exit Sub
        ' The names are read once before the loop, so deleting values inside the loop does not
        ' disturb it.
        For Each valuename As String In key.GetValueNames()
            ' The value name is compared case-insensitively.
            If my_search_reg_all_data Or UCase(valuename) = UCase(regvalue) Then
                x = FreeFile()
                If counter_seleceted_for_clean Then
                    counter_registry_selected_count(counter_selected_number) += 1
                    ' The log is reopened in append mode for each value, so it gets one
                    ' "path\name" line per value.
                    FileOpen(x, acdb_RegSelected, OpenMode.Append, OpenAccess.Write)
                    PrintLine(x, regpath & "\" & valuename)
                    FileClose(x)
                    If CA_TrueIsClean Then
                        ' The newest line is put at the top of the running text.
                        Label_Running_Update.Text = "Cleaning " & regpath & "\" & valuename & vbNewLine & Label_Running_Update.Text
                        Label_Running_Update.Refresh()
                        Try
                            ' A value that cannot be deleted is still counted and logged as
                            ' removed.
                            key.DeleteValue(valuename)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    counter_registry_NON_selected_count(counter_selected_number) += 1
                    FileOpen(x, acdb_RegNonSelected, OpenMode.Append, OpenAccess.Write)
                    PrintLine(x, regpath & "\" & valuename)
                    FileClose(x)
                End If
                Application.DoEvents()
                If skip_search Or stop_search Then Exit For
            End If
        Next
        key.Close()
        skip_search = False
    End Sub

    ''' <summary>
    ''' The results page: the summary in Label_RunFinished and the items found in
    ''' TextBox_RunFinished, which pb_btn2 switches between. It also keeps the run's messages,
    ''' "Last Scan" or "Last Clean", and the log when "SaveLog" is checked.
    ''' </summary>
    Public Sub build_results_page()
        Dim i As Integer
        Dim action As String = IIf(CA_TrueIsClean, "Removed", "Found")
        Dim areas As String = ""
        Dim items As String = ""
        Dim files As Double = 0
        Dim size As Double = 0
        Dim values As Double = 0
        Dim area_count As Integer = 0
        For i = 0 To CLB_for_cleaning.Items.Count - 1
            ' area_count counts ticked areas, whether or not anything was found in them.
            If CLB_for_cleaning.GetItemChecked(i) Then area_count += 1
            ' The totals add only the selected counters. Finds in unselected areas appear only in
            ' their own lines below.
            files += counter_files_selected_count(i)
            size += counter_files_selected_size(i)
            values += counter_registry_selected_count(i)
            If counter_files_selected_count(i) + counter_registry_selected_count(i) > 0 Then
                ' Sizes are divided by 1024 and shown with two decimals. Example: a size of 6144
                ' is shown as "6.00 KB".
                areas &= CLB_for_cleaning.Items(i) & "  " & counter_files_selected_count(i) & " Files (" & Format(counter_files_selected_size(i) / 1024, "#,##0.00") & " KB), " & counter_registry_selected_count(i) & " Registry Values " & action & vbNewLine
            End If
            If counter_files_NON_selected_count(i) + counter_registry_NON_selected_count(i) > 0 Then
                areas &= CLB_for_cleaning.Items(i) & "  " & counter_files_NON_selected_count(i) & " Files (" & Format(counter_files_NON_selected_size(i) / 1024, "#,##0.00") & " KB), " & counter_registry_NON_selected_count(i) & " Registry Values Found In An Unselected Area" & vbNewLine
            End If
        Next
        ' Example: "Clean Finished: 2 Areas, 10 Files, 6.00 KB, 3 Registry Values Removed." It
        ' reads "Stopped" instead when Stop was clicked.
        run_finished_infomsg(0) = IIf(CA_TrueIsClean, "Clean", "Analyse") & IIf(stop_search, " Stopped", " Finished") & ": " & area_count & " Areas, " & files & " Files, " & Format(size / 1024, "#,##0.00") & " KB, " & values & " Registry Values " & action & "."
        For Each logfile As String In {acdb_FilesSelected, acdb_RegSelected, acdb_FilesNonSelected, acdb_RegNonSelected}
            ' Each log that exists is added under a heading, in this order: selected files,
            ' selected registry, then the two unselected logs.
            If My.Computer.FileSystem.FileExists(logfile) Then items &= IIf(logfile = acdb_FilesNonSelected Or logfile = acdb_RegNonSelected, "Found In Unselected Areas:", action & ":") & vbNewLine & My.Computer.FileSystem.ReadAllText(logfile) & vbNewLine
        Next
        Label_RunFinished.Text = run_finished_infomsg(0) & vbNewLine & vbNewLine & areas
        TextBox_RunFinished.Text = items
        My.Computer.Registry.SetValue(acdb_registry_path, IIf(CA_TrueIsClean, "Last Clean", "Last Scan"), Now.ToString)
        ' A missing SaveLog value reads as "", so no log is saved.
        If My.Computer.Registry.GetValue(acdb_registry_path, "SaveLog", "") = "Checked" Then
            ' The path is joined by plain concatenation, so acdb_SaveLogLocation must end with a
            ' separator. The time uses hyphens because colons are not allowed in file names, and
            ' any existing file is overwritten.
            My.Computer.FileSystem.WriteAllText(acdb_SaveLogLocation & "ac3 scan log " & Format(Now, "yyyy-MM-dd HH-mm-ss") & ".txt", Label_RunFinished.Text & vbNewLine & items, False)
        End If
        Panel_AC_Run.Visible = False
        Label_RunFinished.Visible = True
        ' The summary always shows first, and pb_btn2 switches between the two views.
        TextBox_RunFinished.Visible = False
        Lbl_check_OnOff.Text = "Showing Summary"
        pb_btn1.BackgroundImage = My.Resources.okay
        pb_btn2.BackgroundImage = My.Resources.nextnormal
        Panel_AC_Finished.Visible = True
    End Sub

    Private Sub pb_btn2_Click(sender As Object, e As EventArgs) Handles pb_btn2.Click
        ' build_results_page leaves exactly one of the two visible. Copying and then negating
        ' swaps them on each click.
        TextBox_RunFinished.Visible = Label_RunFinished.Visible
        Label_RunFinished.Visible = Not TextBox_RunFinished.Visible
        Lbl_check_OnOff.Text = IIf(TextBox_RunFinished.Visible, "Showing Items Found", "Showing Summary")
    End Sub

    ''' <summary>
    ''' "... Click To View" opens the messages page as Settings > Messages does.
    ''' </summary>
    Private Sub Label_infoB_Click(sender As Object, e As EventArgs) Handles Label_infoB.Click
        ' When the settings page is not open, the Settings MouseDown handler opens it first and
        ' switches the Tag to "goback". That handler never reads e, so Nothing is accepted.
        If PictureBox_Settings.Tag = "settings" Then PictureBox_Settings_MouseDown(PictureBox_Settings, Nothing)
        build_info_pages()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        read_update_page(WebBrowser1.DocumentText)
    End Sub

    ''' <summary>
    ''' Reads the update check's page: a line "program=" with the newest program version and a line
    ''' "database=" with the id of the newest database. What is newer, and checked for (chk_PGnow,
    ''' chk_DBnow), becomes a message of type 1 or 2 in BGW.tmp and a download button.
    ''' </summary>
    Public Sub read_update_page(ByVal page As String)
        Dim x As Integer
        Dim msg As String = ""
        ' Carriage returns are removed first, so pages with CRLF or LF line ends split the same
        ' way.
        For Each line As String In Split(Replace(page, vbCr, ""), vbLf)
            If LCase(Mid(line, 1, 8)) = "program=" And chk_PGnow Then
                ' Any "+" suffix is cut from the product version before it becomes a Version.
                ' Example: "2.1.0" is newer than "2.0.5+abc".
                If New Version(Trim(Mid(line, 9))) > New Version(Split(Application.ProductVersion, "+")(0)) Then
                    AC_updateAvailableProgram = True
                    msg = "1>A New PROGRAM Version " & Trim(Mid(line, 9)) & " Is Available."
                End If
            ElseIf LCase(Mid(line, 1, 9)) = "database=" And chk_DBnow Then
                ' A missing "Database Version" reads as 1. Both sides are compared as numbers, so
                ' "12" is newer than "11".
                If Val(Mid(line, 10)) > Val(My.Computer.Registry.GetValue(acdb_registry_path, "Database Version", "1")) Then
                    AC_updateAvailableDatabase = True
                    ' The Tag carries the database id to PictureBox_S3_Click, which passes it to
                    ' Form3.
                    PictureBox_S3.Tag = Trim(Mid(line, 10))
                    msg = "2>A New DATABASE Is Available To Download [" & PictureBox_S3.Tag & "]"
                End If
            End If
            ' Each matching line appends its own message. Mid(msg, 3) below strips the "1>" or
            ' "2>" type prefix for the label.
            If msg <> "" Then
                x = FreeFile()
                FileOpen(x, BGW_tempfile, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                PrintLine(x, msg)
                FileClose(x)
                Label_infoB.Text = "New Message Click To View"
                Label_infoB.Enabled = True
                Label_infoB.Cursor = Cursors.Hand
                Label_infoT.Text = Mid(msg, 3)
                updatemsg_shown = True
                msg = ""
            End If
        Next
        With PictureBox_S2
            ' These flags are only ever set to True here, so a button that an earlier check showed
            ' stays shown.
            .Visible = AC_updateAvailableProgram
            .Enabled = AC_updateAvailableProgram
            .BackColor = Color.Blue
            .Cursor = Cursors.Hand
        End With
        With PictureBox_S3
            .Visible = AC_updateAvailableDatabase
            .Enabled = AC_updateAvailableDatabase
            .BackColor = Color.Green
            .Cursor = Cursors.Hand
        End With
        ToolTip1.SetToolTip(PictureBox_S2, "Download The New Program Version")
        ToolTip1.SetToolTip(PictureBox_S3, "Download The New Database")
        ' The link panel is laid out again so that the newly visible buttons are placed.
        Panel_Control_Links_Resize(Panel_Control_Links, EventArgs.Empty)
        If AC_updateAvailableProgram And ac3_pro_version = 2 And My.Computer.Registry.GetValue(acdb_registry_path, "Auto Program Updates Only Available In PRO Version ", "") = "Checked" Then Form7.Show()
    End Sub

    Private Sub PictureBox_S2_Click(sender As Object, e As EventArgs) Handles PictureBox_S2.Click
        Form7.Show()
    End Sub

    Private Sub PictureBox_S3_Click(sender As Object, e As EventArgs) Handles PictureBox_S3.Click
        Dim frm As New Form3
        With frm
            .Text = Application.ProductName & " Database Download"
            .Icon = Me.Icon
            .Tag = PictureBox_S3.Tag
            .Show()
        End With
    End Sub

    Private Sub PictureBox_facebook_Click(sender As Object, e As EventArgs) Handles PictureBox_facebook.Click
        System.Diagnostics.Process.Start(AC_URL_Facebook)
    End Sub

    Private Sub PictureBox_twitter_Click(sender As Object, e As EventArgs) Handles PictureBox_twitter.Click
        System.Diagnostics.Process.Start(AC_URL_Twitter)
    End Sub

    Private Sub PictureBox_AW_Click(sender As Object, e As EventArgs) Handles PictureBox_AW.Click
        System.Diagnostics.Process.Start("www.software-vendor.example")
    End Sub

    Private Sub Label_Skip_Click(sender As Object, e As EventArgs) Handles Label_Skip.Click
        skip_search = True
    End Sub

    Private Sub Label_stop_Click(sender As Object, e As EventArgs) Handles Label_stop.Click
        stop_search = True
    End Sub

    ''' <summary>
    ''' Reads the database's definitions, each a block from one "AppName=" line to the next.
    ''' </summary>
    Private Function read_definitions() As List(Of List(Of String))
        Dim blocks As New List(Of List(Of String))
        Dim x As Integer = FreeFile()
        Dim line As String
        FileOpen(x, acdb_database, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Do Until EOF(x)
            line = LineInput(x)
            ' A new block starts at each "AppName=" line, so blocks(i)(0) is always that line.
            If Mid(line, 1, 8) = "AppName=" Then blocks.Add(New List(Of String))
            ' Lines before the first "AppName=" line, and empty lines, are dropped. Example: "x",
            ' "AppName=A", "", "k=v", "AppName=B" gives [AppName=A, k=v] and [AppName=B].
            If blocks.Count > 0 And line <> "" Then blocks(blocks.Count - 1).Add(line)
        Loop
        FileClose(x)
        Return blocks
    End Function

    ''' <summary>
    ''' Decodes a definition into LB_decryptor and gives the folder or registry key that shows its
    ''' program is installed, or "" when it is not. A script definition needs neither.
    ''' </summary>
    Private Function CFP_find_location(ByVal block As List(Of String)) As String
        Dim i As Integer
        Dim regpath As String = ""
        LB_decryptor.Items.Clear()
        LB_decryptor.Items.AddRange(block.ToArray())
        run_decryptor(acdb_key)
        For i = 0 To LB_decryptor.Items.Count - 1
            ' A script definition returns "|" at once. That is not empty, so it counts as
            ' installed no matter what lines follow.
            If UCase(LB_decryptor.Items(i)) = "RUNSCRIPT=Y" Then Return "|"
            ' If there are several C-REGPATH lines, the last one is used.
            If UCase(Mid(LB_decryptor.Items(i), 1, 10)) = "C-REGPATH=" Then regpath = Mid(LB_decryptor.Items(i), 11)
        Next
        If regpath <> "" Then
            ' The key's existence is checked with a read-only open.
            If open_registry_key(regpath, False) Is Nothing Then Return ""
            Return regpath
        End If
        get_filepath()
        If my_pathname = "Error" Or my_pathname = "" Then Return ""
        get_absolute_folder()
        ' A folder is reported only when FR_possible_folders has more than one entry. The entry at
        ' index 1 is the one returned.
        If FR_possible_folders.Count > 1 Then Return FR_possible_folders(1)
        Return ""
    End Function

    ''' <summary>
    ''' Check For Programs. On the UI thread (CHECK NOW, first start) it rebuilds the menu from the
    ''' areas found. On BackgroundWorker1 (BGW_Running) it changes nothing on screen: areas the menu
    ''' does not hold yet go to BGW.tmp and menuitems_new.dat for the next start.
    ''' </summary>
    Public Sub CFP_detect_installed_programs()
        CFP_myApps.Clear()
        CFP_myAppsPath.Clear()
        ' Setting -1 makes CFP_search start at the first definition.
        CFP_lastitem = -1
        CFP_listComplete = False
        CFP_search()
    End Sub

    ''' <summary>
    ''' Goes on from the definition after the one saved as "Last Item Number" in BGWdatafile.dat.
    ''' </summary>
    Public Sub CFP_resumeSearch()
        Dim x As Integer
        Dim i As Integer
        Dim line As String
        ' With no saved state, the search starts over from the first definition.
        If Not My.Computer.FileSystem.FileExists(BGW_savedatafile) Then
            CFP_detect_installed_programs()
            Exit Sub
        End If
        BackgroundWorker1.ReportProgress(-3)
        CFP_myApps.Clear()
        CFP_myAppsPath.Clear()
        x = FreeFile()
        FileOpen(x, BGW_savedatafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Do Until EOF(x)
            line = LineInput(x)
            i += 1
            If i = 5 Then CFP_lastitem = Val(Mid(line, InStr(line, "=") + 1))
            If i > 6 And InStr(line, "|") > 1 Then
                CFP_myApps.Add(Mid(line, 1, InStr(line, "|") - 1))
                ' The path keeps its leading "|", in the same form as CFP_search adds. Example:
                ' "Foo|C:\x" gives "Foo" and "|C:\x".
                CFP_myAppsPath.Add(Mid(line, InStr(line, "|")))
            End If
        Loop
        FileClose(x)
        CFP_search()
    End Sub

    Private Sub CFP_search()
        Dim i As Integer
        Dim x As Integer
        Dim location As String
        Dim waiting As String = ""
        Dim blocks = read_definitions()
        If BGW_Running Then BackgroundWorker1.ReportProgress(-2)
        ' The search resumes right after the last definition that was finished.
        For i = CFP_lastitem + 1 To blocks.Count - 1
            If BGW_Running Then
                ' The state stays as it is for RunWorkerCompleted to save.
                If BGW_cancelRun Then Exit Sub
                ' Progress is reported only when the rounded percent changes. Example: with 1000
                ' definitions, about one in ten reports.
                If CInt(i * 100 / blocks.Count) <> CInt((i - 1) * 100 / blocks.Count) Then BackgroundWorker1.ReportProgress(i * 100 / blocks.Count)
            Else
                Me.Text = Application.ProductName & " Checking For Programs " & CInt(i * 100 / blocks.Count) & " % "
            End If
            location = CFP_find_location(blocks(i))
            ' The name is the text after "AppName=", and a name that is already listed is not
            ' added again.
            If location <> "" And Not CFP_myApps.Contains(Mid(blocks(i)(0), 9)) Then
                CFP_myApps.Add(Mid(blocks(i)(0), 9))
                CFP_myAppsPath.Add("|" & location)
            End If
            ' This is updated after each definition, so a cancel resumes after the last one
            ' finished.
            CFP_lastitem = i
        Next
        CFP_listComplete = True
        If BGW_Running Then
            BackgroundWorker1.ReportProgress(-1)
            ' An area that an earlier check of this session found already waits in menuitems_new.dat.
            If My.Computer.FileSystem.FileExists(acdb_menuitems_new) Then waiting = My.Computer.FileSystem.ReadAllText(acdb_menuitems_new)
            For i = 0 To CFP_myApps.Count - 1
                ' The search for "=name|" matches the "0=name|path" lines written below. So an
                ' area is recorded only once while it waits for the next start.
                If Not CLB_MenuItems.Items.Contains(CFP_myApps(i)) And InStr(waiting, "=" & CFP_myApps(i) & "|") = 0 Then
                    x = FreeFile()
                    FileOpen(x, BGW_tempfile, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                    PrintLine(x, "6>Found New Menu Item " & CFP_myApps(i))
                    FileClose(x)
                    x = FreeFile()
                    FileOpen(x, acdb_menuitems_new, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                    PrintLine(x, "0=" & CFP_myApps(i) & CFP_myAppsPath(i))
                    FileClose(x)
                End If
            Next
        Else
            For i = 0 To CFP_myApps.Count - 1
                ' Names and locations are added in parallel, so the same index in CLB_MenuItems
                ' and CLB_FileLocation refers to one area.
                CLB_MenuItems.Items.Add(CFP_myApps(i), True)
                CLB_FileLocation.Items.Add(CFP_myAppsPath(i))
            Next
            ' The user's own items always come last, with the location "|", and analyse handles
            ' this name by calling userownitems.
            CLB_MenuItems.Items.Add("USER OWN ITEMS>", True)
            CLB_FileLocation.Items.Add("|")
            Me.Text = Application.ProductName
        End If
    End Sub
End Class
