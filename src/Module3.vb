''' <summary>
''' Builds clickable banner panels and handles their events. Each banner is a Panel with a large and
''' a small label and up to three picture buttons (clean, analyse, settings), and it is added to
''' whatever container is passed in. A panel's Name holds the full large message, and the click
''' handler matches that name case-insensitively to decide which page to build. Panel Tag records
''' visual state (0 normal, 2 selected), and the hover and leave handlers restyle only panels at 0.
''' Resize layout comes from module-level fields and visibility flags that every banner shares, and
''' main_panel_control_reset returns all controls in Form1.Panel_Start_left to their normal state.
''' </summary>
Module Module3

    ''' <summary>
    ''' Side length of the square picture buttons. It also sets how far in from each side the labels
    ''' start. main_panel_control_resize recomputes it for whichever panel is being resized.
    ''' </summary>
    Private picCsize As Double
    ''' <summary>
    ''' Margin in pixels between the panel's client edge and its children, used on every side of the
    ''' layout.
    ''' </summary>
    Private picBborderDistance As Integer = 2
    Private picBsize As Double
    Private picBleft As Double
    Private picBtop As Double
    ''' <summary>
    ''' Large-label geometry. main_panel_control_resize computes these fields, and resize_lablL only
    ''' copies them onto the control, so they must be set before that call.
    ''' </summary>
    Private lblLTop As Double
    Private lblLleft As Double
    Private lblLheight As Double
    Private lblLwidth As Double
    ''' <summary>
    ''' Small-label geometry, computed in main_panel_control_resize and copied onto the control by
    ''' resize_lblS.
    ''' </summary>
    Private lblSTop As Double
    Private lblSleft As Double
    Private lblSheight As Double
    Private lblSwidth As Double
    ''' <summary>
    ''' Visibility flags shared by all banners in the module. Each add_main_panel_control call
    ''' overwrites them, so resize lays out every panel from the flags of the most recently built
    ''' banner, not from its own buttons.
    ''' </summary>
    Private picCleanVisible As Boolean
    Private picAnalyseVisable As Boolean
    Private picSettingsVisable As Boolean


    ''' <summary>
    ''' The container must expose a Controls collection, since it is reached late-bound at the end.
    ''' msgL becomes the panel Name that the click dispatcher matches on. Both messages are shown
    ''' minus their last character, so "Programs&gt;" displays as "Programs". When AllowPanelClick
    ''' is false, only the picture buttons react to clicks.
    ''' </summary>
    Public Sub add_main_panel_control(ByRef sender As Object, ByRef Banner_top As Double, ByRef Banner_left As Double, ByRef banner_width As Double, ByRef banner_height As Double, ByRef msgL As String, ByRef msgS As String, ByRef clean_button As Boolean, ByRef analyse_button As Boolean, ByRef settings_button As Boolean, ByRef AllowPanelClick As Boolean)
        Dim bodge As New Panel
        Dim picClean As New PictureBox
        Dim picAnalyse As New PictureBox
        Dim picSettings As New PictureBox

        Dim lblL As New Label
        Dim lblS As New Label
        ' Either message being empty returns before anything is built or added. Without this
        ' guard, Mid(msg, 1, Len(msg) - 1) would get a length of -1 and throw.
        If msgL = "" Then Exit Sub
        If msgS = "" Then Exit Sub
        ' Runs before any image is assigned, because acdb_graphic_bmp_clean and
        ' acdb_graphic_bmp_normal are read further down as images.
        build_graphic_bmps()
        With picClean
            .Name = "PictureBox Clean"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            ' The embedded resource is tried first. If reading it throws, the generated clean
            ' bitmap is used instead.
            Try
                .BackgroundImage = My.Resources.cleanbutton
            Catch ex As Exception
                .BackgroundImage = acdb_graphic_bmp_clean
            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            .Cursor = Cursors.Hand
            ' The choice is copied into the shared module flag so main_panel_control_resize can
            ' decide whether to reserve square space for pictures.
            If clean_button Then
                .Visible = True
                picCleanVisible = True
            Else
                .Visible = False
                picCleanVisible = False
            End If

        End With

        With picAnalyse
            .Name = "PictureBox Analyse"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            ' This picture has no fallback image. If the resource fails, the box stays blank but
            ' keeps its hand cursor and its MouseDown handler.
            Try
                .BackgroundImage = My.Resources.mag
            Catch ex As Exception


            End Try

            .BackgroundImageLayout = ImageLayout.Stretch
            .Cursor = Cursors.Hand
            If analyse_button Then
                .Visible = True
                picAnalyseVisable = True
            Else
                .Visible = False
                picAnalyseVisable = False
            End If

        End With

        With picSettings
            .Name = "PictureBox Settings"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            Try
                .BackgroundImage = My.Resources.cog_settings
            Catch ex As Exception

            End Try

            .BackgroundImageLayout = ImageLayout.Stretch
            .Cursor = Cursors.Hand
            If settings_button Then
                .Visible = True
                picSettingsVisable = True
            Else
                .Visible = False
                picSettingsVisable = False
            End If

        End With

        With lblL
            .AutoSize = False
            .AutoEllipsis = True
            .Name = "LabelLarge"
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
            ' Drops the trailing character, so the label shows the panel's name without the marker
            ' the dispatcher compares against.
            .Text = Mid(msgL, 1, Len(msgL) - 1)
            If AllowPanelClick Then

                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If

            ' Shares acdb_font with the resize code, which uses acdb_font.Height as this label's
            ' height.
            .Font = acdb_font
            .ForeColor = acdb_graphics_forecolor_normal
            .TextAlign = ContentAlignment.MiddleCenter
        End With

        With lblS
            .AutoSize = False
            .AutoEllipsis = True
            .Name = "LabelSmall"
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
            .ForeColor = Color.Black

            ' Tag keeps the full, untrimmed small message, while Text shows it without its last
            ' character.
            .Tag = msgS
            .Text = Mid(msgS, 1, Len(msgS) - 1)
            .TextAlign = ContentAlignment.TopLeft
            If AllowPanelClick Then

                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If


        End With

        ' The children are added and the Resize handler is attached before the panel is sized
        ' further down. Assigning Width and Height then raises Resize and lays the children out.
        ' If the handler were attached after sizing, the children would keep their default
        ' positions until the next resize.
        bodge.Controls.Add(picClean)
        bodge.Controls.Add(picAnalyse)
        bodge.Controls.Add(picSettings)

        bodge.Controls.Add(lblL)
        bodge.Controls.Add(lblS)


        ' Panel and label clicks reach the dispatcher only when allowed. The picture boxes are
        ' always wired to their own MouseDown handlers below.
        If AllowPanelClick Then
            AddHandler bodge.Click, AddressOf main_panel_control_mousedown
            AddHandler lblL.Click, AddressOf main_panel_control_mousedown
            AddHandler lblS.Click, AddressOf main_panel_control_mousedown
        End If

        AddHandler bodge.Resize, AddressOf main_panel_control_resize
        AddHandler bodge.MouseMove, AddressOf main_panel_control_mousemove
        AddHandler bodge.MouseLeave, AddressOf main_panel_control_mouseleave

        ' Every child forwards move and leave to the same pair of handlers. Those handlers walk to
        ' the parent, so hovering anywhere on a banner highlights the whole panel.
        AddHandler picClean.MouseMove, AddressOf main_panel_control_mousemove
        AddHandler picClean.MouseLeave, AddressOf main_panel_control_mouseleave

        AddHandler picClean.MouseDown, AddressOf clean_control_mousedown
        AddHandler picAnalyse.MouseMove, AddressOf main_panel_control_mousemove
        AddHandler picAnalyse.MouseLeave, AddressOf main_panel_control_mouseleave
        AddHandler picAnalyse.MouseDown, AddressOf analyse_control_mousedown

        AddHandler picSettings.MouseMove, AddressOf main_panel_control_mousemove
        AddHandler picSettings.MouseLeave, AddressOf main_panel_control_mouseleave
        AddHandler picSettings.MouseDown, AddressOf settings_control_mousedown

        'map label mousemove events
        AddHandler lblL.MouseMove, AddressOf main_panel_control_mousemove
        AddHandler lblL.MouseLeave, AddressOf main_panel_control_mouseleave

        AddHandler lblS.MouseMove, AddressOf main_panel_control_mousemove
        AddHandler lblS.MouseLeave, AddressOf main_panel_control_mouseleave

        With bodge
            ' The full msgL, trailing character included, is stored here. This is the key
            ' main_panel_control_mousedown compares, for example "PROGRAMS>" after UCase.
            .Name = msgL
            .BackColor = acdb_graphics_backcolor_normal
            .ForeColor = acdb_graphics_forecolor_normal

            ' The Double arguments are converted to the Integer properties with Visual Basic
            ' rounding.
            .Top = Banner_top
            .Left = Banner_left
            .Width = banner_width
            .Height = banner_height
            Try
                ' If assigning the generated bitmap throws, the panel keeps the plain
                ' acdb_graphics_backcolor_normal set above.
                .BackgroundImage = acdb_graphic_bmp_normal
            Catch ex As Exception

            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            .Cursor = Cursors.Hand
            ' Tag 0 marks the panel as normal. The hover and leave handlers only restyle panels at
            ' 0, and the click handler ignores panels at 2.
            .Tag = 0
        End With


        ' Added late-bound, so any object with a controls collection works, and a wrong type fails
        ' only at run time.
        sender.controls.add(bodge)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Resolves the owning panel, either the sender itself or a label's parent, and ignores it if
    ''' it is already selected. It then compares the panel name case-insensitively with a fixed set
    ''' of keys. Most branches reset the left panel, mark this panel selected (image, or colour if
    ''' that throws, and Tag 2) and build a page. A name that matches no branch does nothing, and
    ''' the panel is not marked selected.
    ''' </summary>
    Private Sub main_panel_control_mousedown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim chosen As String
        Dim var As String
        If TypeOf sender Is Panel Then
            ' Re-clicking the selected panel returns here, so its page is not rebuilt on a
            ' repeated click.
            If sender.tag = 2 Then Exit Sub
            chosen = sender.name
        Else
            If sender.parent.tag = 2 Then Exit Sub
            chosen = sender.parent.name
        End If
        ' Only the first character is compared with acdb_general_name_spacer. Names starting with
        ' it are treated as sub-menu entries.
        var = Mid(chosen, 1, 1)

        If var = acdb_general_name_spacer Then
            'sub menu
            If TypeOf sender Is Panel Then

                ' The reset comes before the new selection is marked, so only this panel in
                ' Form1.Panel_Start_left is left with Tag 2 and the selected image.
                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected


                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected
                End Try

                sender.parent.tag = 2

            End If
            'note chosen = sub menu name leave spacer off
            settings_build_sub_menu(Mid(chosen, 2))
            ' Returning here stops the sub-menu name from also being tested against the fixed keys
            ' below.
            Exit Sub
        End If

        ' The same highlight steps repeat in each branch below. Only the page-building call after
        ' them differs.
        If UCase(chosen) = UCase("Pro Tools.>") Then
            If TypeOf sender Is Panel Then


                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If



            ' The right panel is cleared before the tools menu is built. DoEvents lets the new
            ' highlight and the emptied area repaint before the build work starts.
            Form1_Panel_Start_Right_Controls_Clear()
            Application.DoEvents()
            build_ac3_tools_menu()

            Exit Sub
        End If

        If UCase(chosen) = UCase("My Drives>") Then
            If TypeOf sender Is Panel Then


                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If



            Form1_Panel_Start_Right_Controls_Clear()
            Application.DoEvents()
            build_mycomputer()

            Exit Sub
        End If

        ' Both sides go through UCase, so any casing of "Settings>" in the panel name matches.
        If UCase(chosen) = UCase("settings>") Then
            If TypeOf sender Is Panel Then


                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If



            Form1_Panel_Start_Right_Controls_Clear()
            Application.DoEvents()
            general_settings()

            Exit Sub
        End If
        ' Because chosen is upper-cased, writing the key literal in capitals has the same effect
        ' as the UCase comparisons above.
        If UCase(chosen) = "LICENCE>" Then
            If TypeOf sender Is Panel Then


                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If

            build_licence_page()

            Exit Sub
        End If
        If UCase(chosen) = "HELP>" Then
            If TypeOf sender Is Panel Then


                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If

            BuildHelpScreen()

            Exit Sub
        End If


        If UCase(chosen) = "USER OWN ITEMS>" Then
            If TypeOf sender Is Panel Then
                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If

            Form1_Panel_Start_Right_Controls_Clear()
            ' The target container is passed in explicitly, unlike the other page builders called
            ' in this handler.
            build_userown_page(Form1.Panel_Start_Right)
            Exit Sub
        End If

        If UCase(chosen) = "MESSAGES>" Then
            If TypeOf sender Is Panel Then
                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If

            build_info_pages()
            Exit Sub
        End If


        If UCase(chosen) = "PROGRAMS>" Then
            If TypeOf sender Is Panel Then
                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If

            CFP_build_detectPage()
            Exit Sub
        End If
        ' Skipped while the background worker flag is set. This branch does not call
        ' main_panel_control_reset, so an earlier selection is not cleared first.
        If UCase(chosen) = "CHECK NOW>" Then
            If BGW_Running Then Exit Sub
            If TypeOf sender Is Panel Then

                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If


            ' The form is disabled and shows a busy cursor while detection and the rebuild run
            ' synchronously on the UI thread, so further clicks cannot start another pass.
            Form1.Cursor = Cursors.AppStarting
            Form1.Enabled = False

            ' The five checked lists are emptied before CFP_detect_installed_programs runs, so the
            ' detection starts from empty lists.
            Form1.CLB_FileLocation.Items.Clear()
            Form1.CLB_for_cleaning.Items.Clear()
            Form1.CLB_MenuItems.Items.Clear()
            Form1.CLB_MenuItems_Help.Items.Clear()
            Form1.CLB_NewMenuItems.Items.Clear()
            Form1.CFP_detect_installed_programs()
            ' The settings picture shows gobackclick for the duration of the work. Refresh is
            ' needed because nothing repaints until the handler returns.
            With Form1.PictureBox_Settings
                .BackgroundImage = My.Resources.gobackclick
                .Refresh()
            End With
            ' Both panels are cleared and rebuilt, and DoEvents lets the cleared state paint
            ' before build_option_buttons and build_currently_selected run.
            Form1_Panel_Start_left_Controls_Clear()
            Form1_Panel_Start_Right_Controls_Clear()
            Application.DoEvents()
            build_option_buttons()
            build_currently_selected()

            ' Restores the normal settings image and sets its Tag to "settings" before the form is
            ' enabled again.
            With Form1.PictureBox_Settings
                .BackgroundImage = My.Resources.settingsnormal
                .Tag = "settings"
                .Refresh()
            End With
            Form1.Enabled = True
            Form1.Cursor = Cursors.Default
            Exit Sub
        End If
        If UCase(chosen) = "BACKGROUND CHECK>" Then
            ' BGW_Running is checked here and again after DoEvents, because queued events run
            ' during DoEvents. BackgroundWorker.RunWorkerAsync also throws if the worker is
            ' already busy.
            If BGW_Running Then Exit Sub

            If TypeOf sender Is Panel Then

                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu

                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If
            Application.DoEvents()
            If BGW_Running = False Then
                ' A false BGW_resumesearch starts a fresh search, while the resume branch below
                ' sets it to true. The flag is set before RunWorkerAsync, and Form1 is passed as
                ' the worker argument.
                BGW_resumesearch = False
                Form1.BackgroundWorker1.RunWorkerAsync(Form1)
                ' The detect page is built right after the worker starts, so it is shown while the
                ' search continues in the background.
                CFP_build_detectPage()
            End If
            Exit Sub
        End If
        If UCase(chosen) = "RESUME BACKGROUND CHECK>" Then
            If BGW_Running Then Exit Sub

            If TypeOf sender Is Panel Then

                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu

                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If
            Application.DoEvents()
            If BGW_Running = False Then
                BGW_resumesearch = True
                Form1.BackgroundWorker1.RunWorkerAsync(Form1)
                CFP_build_detectPage()
            End If
            Exit Sub
        End If
        If UCase(chosen) = "STOP CHECK FOR PROGRAMS>" Then
            ' Only sets the cancel flag. The save file below is written at once, without waiting
            ' for the worker to stop.
            BGW_cancelRun = True
            Form1.Text = Application.ProductName & " Saving Background Search Data. Please Wait."
            Application.DoEvents()
            Dim filenumber As Integer
            filenumber = FreeFile()
            ' OpenMode.Output replaces any existing save file. The file gets header lines, "Last
            ' Item Number=" and "List Completed=", then one "name|path" line per entry in
            ' CFP_myApps.
            FileOpen(filenumber, BGW_savedatafile, OpenMode.Output, OpenAccess.Write)
            PrintLine(filenumber, Application.ProductName)
            PrintLine(filenumber, "")
            PrintLine(filenumber, "Save Data From Search For Programs")
            PrintLine(filenumber, "")
            PrintLine(filenumber, "Last Item Number=" & CFP_lastitem)
            PrintLine(filenumber, "List Completed=" & CFP_listComplete)

            Dim msg1 As String
            ' For name "App" and path "C:\x" the line is "App|C:\x". A path that already begins
            ' with "|" is appended without a second separator. If reading the path throws, the
            ' whole line is written empty, so the file keeps one line per app.
            For arraycount As Integer = 0 To CFP_myApps.Count - 1
                Try
                    msg1 = CFP_myApps(arraycount)
                Catch ex As Exception
                    msg1 = ""
                End Try
                Try
                    If Mid(CFP_myAppsPath(arraycount), 1, 1) = "|" Then
                        msg1 = msg1 & CFP_myAppsPath(arraycount)
                    Else
                        msg1 = msg1 & "|" & CFP_myAppsPath(arraycount)
                    End If
                Catch ex As Exception
                    msg1 = ""
                End Try
                PrintLine(filenumber, msg1)

            Next


            FileClose(filenumber)

            ' The last checked item is also written to the registry value LastAppChecked under
            ' acdb_registry_path.
            My.Computer.Registry.SetValue(acdb_registry_path, "LastAppChecked", CFP_lastitem)
            Form1.Text = Application.ProductName
            CFP_build_detectPage()
            Exit Sub

        End If


        ' Lists the top-level "ac3 scan log*.txt" files in acdb_SaveLogLocation by file name only,
        ' in a label-plus-list layout inside the cleared right panel.
        If UCase(chosen) = UCase("LOG FILES>") Then

            If TypeOf sender Is Panel Then
                main_panel_control_reset()
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_selected

                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.tag = 2
            Else
                'click on sub menu
                main_panel_control_reset()


                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_selected
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_selected

                End Try

                sender.parent.tag = 2

            End If

            Form1_Panel_Start_Right_Controls_Clear()

            Dim listbox1 As New ListBox
            Dim msg1 As New Label
            Dim fc As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
            Dim cnt As Integer

            fc = My.Computer.FileSystem.GetFiles(acdb_SaveLogLocation, FileIO.SearchOption.SearchTopLevelOnly, "ac3 scan log*.txt")
            If fc.Count > 0 Then
                For cnt = 0 To fc.Count - 1
                    listbox1.Items.Add(My.Computer.FileSystem.GetName(fc(cnt)))
                Next
            Else
                ' When no logs exist, the placeholder line is the only item. Double-clicking it
                ' builds a path to a file that does not exist, and that error is swallowed in
                ' logfiles_listox_DoubleClick.
                listbox1.Items.Add("No Saved Log Files")

            End If
            AddHandler listbox1.DoubleClick, AddressOf logfiles_listox_DoubleClick

            With msg1
                .AutoSize = False
                .AutoEllipsis = True
                .Top = 8
                .Left = 8
                ' The label sits 8 px from the left and top and is as wide as the panel minus 16.
                ' The list starts 8 px below it and stretches to 8 px above the bottom edge.
                .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                .Height = .Font.Height
                .Text = "DoubleClick A File To Open"


            End With
            With listbox1
                .Top = msg1.Top + msg1.Height + 8
                .Left = 8
                .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                .Height = Form1.Panel_Start_Right.ClientRectangle.Height - 8 - .Top

            End With
            Form1.Panel_Start_Right.Controls.Add(msg1)
            Form1.Panel_Start_Right.Controls.Add(listbox1)

            Exit Sub


        End If

    End Sub
    ''' <summary>
    ''' Opens the double-clicked log by plain concatenation of acdb_SaveLogLocation and the item, so
    ''' the location must end with a path separator. Any failure from Process.Start is ignored.
    ''' </summary>
    Private Sub logfiles_listox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Process.Start(acdb_SaveLogLocation & sender.SelectedItem)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows the hover look on the owning panel only while its Tag is 0, so a selected panel keeps
    ''' its selected image. Picture buttons also swap their own image to the hover version, whatever
    ''' the panel's state.
    ''' </summary>
    Private Sub main_panel_control_mousemove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If TypeOf sender Is Panel Then
            If sender.tag = 0 Then
                'Not snown yet from parent
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_hover
                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_hover


                End Try
            End If
        Else
            ' For labels and pictures the panel is reached through Parent, which is why every
            ' child carries the same handler.
            If sender.parent.tag = 0 Then
                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_hover

                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_hover
                End Try


            End If
        End If

        ' These Name checks match only the picture buttons. Panels and labels have other names and
        ' fall through unchanged.
        If sender.name = "PictureBox Clean" Then sender.BackgroundImage = My.Resources.cleanbuttonhover

        If sender.name = "PictureBox Analyse" Then sender.BackgroundImage = My.Resources.maghover

        If sender.name = "PictureBox Settings" Then sender.BackgroundImage = My.Resources.cog_settingshover


    End Sub
    ''' <summary>
    ''' Mirrors the hover handler, returning unselected panels and the picture buttons to their
    ''' normal images. Moving from the panel onto a child raises leave and then the child's move,
    ''' which highlights the panel again through its parent.
    ''' </summary>
    Private Sub main_panel_control_mouseleave(sender As Object, e As System.EventArgs)
        If TypeOf sender Is Panel Then
            If sender.tag = 0 Then
                'Not snown yet from parent
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_normal
                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_normal


                End Try
            End If
        Else
            If sender.parent.tag = 0 Then
                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_normal

                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_normal
                End Try


            End If
        End If
        If sender.name = "PictureBox Clean" Then sender.BackgroundImage = My.Resources.cleanbutton

        If sender.name = "PictureBox Analyse" Then sender.BackgroundImage = My.Resources.mag

        If sender.name = "PictureBox Settings" Then sender.BackgroundImage = My.Resources.cog_settings

    End Sub
    ''' <summary>
    ''' Wired only to the settings picture's MouseDown, so in practice the Else branch runs with the
    ''' panel as Parent. It uses the same Tag 2 guard and reset-then-select steps as the main
    ''' dispatcher.
    ''' </summary>
    Private Sub settings_control_mousedown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim item As String
        If TypeOf sender Is Panel Then
            If sender.tag = 2 Then Exit Sub
            main_panel_control_reset()
            Try
                sender.BackgroundImage = acdb_graphic_bmp_selected

            Catch ex As Exception
                sender.backcolor = acdb_graphics_backcolor_selected


            End Try
            sender.tag = 2

            item = sender.name
        Else

            If sender.parent.tag = 2 Then Exit Sub
            main_panel_control_reset()


            Try
                sender.parent.BackgroundImage = acdb_graphic_bmp_selected
            Catch ex As Exception
                sender.parent.backcolor = acdb_graphics_backcolor_selected
            End Try

            sender.parent.tag = 2
            item = sender.parent.name
        End If
        ' The name itself is not upper-cased, so it matches only when stored fully in capitals.
        ' For a product named "Foo", that means "FOO SETTINGS>". Any other name, spacer included,
        ' goes to settings_build_sub_menu.
        If item = UCase(Application.ProductName & " settings>") Then
            general_settings()
        Else
            settings_build_sub_menu(item)
        End If

    End Sub

    ''' <summary>
    ''' Gathers the list entries belonging to the panel's area into Form1.CLB_for_cleaning and runs
    ''' the analysis. It has no Tag check and changes no highlight.
    ''' </summary>
    Private Sub analyse_control_mousedown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim item As String

        If TypeOf sender Is Panel Then

            item = sender.name

        Else

            item = sender.parent.name

        End If
        ' The first character is tested, but Len(acdb_general_name_spacer) characters are removed.
        If Mid(item, 1, 1) = acdb_general_name_spacer Then
            item = Mid(item, Len(acdb_general_name_spacer) + 1)
        End If
        Dim cnt As Integer
        Dim wasunticked As String
        Dim temp As String
        ' When the value is missing, GetValue returns the default "Checked". When the key itself
        ' is missing it returns Nothing, which never equals "Checked", so unchecked entries are
        ' then left out.
        wasunticked = My.Computer.Registry.GetValue(acdb_registry_path, "Check Unselected Areas", "Checked")
        Form1.CLB_for_cleaning.Items.Clear()

        For cnt = 0 To Form1.CLB_MenuItems.Items.Count - 1
            ' This is a prefix match on the area name. Item "Temp" takes both "Temp Files" and
            ' "Temporary", while "Te" alone would not match "Temp Files".
            temp = Mid(Form1.CLB_MenuItems.Items(cnt), 1, Len(item))
            If temp = item Then
                ' Unchecked entries are copied unchecked, and only when the registry setting
                ' allows it. Checked entries are always copied.
                If Not Form1.CLB_MenuItems.GetItemChecked(cnt) Then
                    If wasunticked = "Checked" Then
                        Form1.CLB_for_cleaning.Items.Add(Form1.CLB_MenuItems.Items(cnt))
                    End If
                Else
                    Form1.CLB_for_cleaning.Items.Add(Form1.CLB_MenuItems.Items(cnt))
                    ' In this branch the source item is already checked, so the copy just added is
                    ' always ticked.
                    If Form1.CLB_MenuItems.GetItemChecked(cnt) Then Form1.CLB_for_cleaning.SetItemChecked(Form1.CLB_for_cleaning.Items.Count - 1, True)
                End If
            End If

        Next
        Form1.run_analyse()

    End Sub


    ''' <summary>
    ''' Asks for confirmation, then fills Form1.CLB_for_cleaning with the panel's area entries,
    ''' using the same rules as analyse_control_mousedown, before run_clean.
    ''' </summary>
    Private Sub clean_control_mousedown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim item As String
        If TypeOf sender Is Panel Then

            item = sender.name

        Else
            item = sender.parent.name

        End If

        Dim response As MsgBoxResult
        ' The prompt uses the name before the spacer is removed. Trim strips only surrounding
        ' spaces.
        response = MsgBox("CLEAN THE <" & Trim(item) & " AREA", vbYesNo, Application.ProductName)

        ' Answering No returns before the cleaning list is touched, so its earlier contents stay.
        If response = vbNo Then Exit Sub
        If Mid(item, 1, 1) = acdb_general_name_spacer Then
            item = Mid(item, Len(acdb_general_name_spacer) + 1)
        End If
        Dim cnt As Integer
        Dim wasunticked As String
        Dim temp As String
        wasunticked = My.Computer.Registry.GetValue(acdb_registry_path, "Check Unselected Areas", "Checked")
        Form1.CLB_for_cleaning.Items.Clear()

        For cnt = 0 To Form1.CLB_MenuItems.Items.Count - 1
            temp = Mid(Form1.CLB_MenuItems.Items(cnt), 1, Len(item))
            ' Same prefix rule as the analyse handler: every entry whose text starts with the area
            ' name is taken.
            If temp = item Then
                If Not Form1.CLB_MenuItems.GetItemChecked(cnt) Then
                    If wasunticked = "Checked" Then
                        Form1.CLB_for_cleaning.Items.Add(Form1.CLB_MenuItems.Items(cnt))
                    End If
                Else
                    Form1.CLB_for_cleaning.Items.Add(Form1.CLB_MenuItems.Items(cnt))
                    If Form1.CLB_MenuItems.GetItemChecked(cnt) Then Form1.CLB_for_cleaning.SetItemChecked(Form1.CLB_for_cleaning.Items.Count - 1, True)
                End If
            End If

        Next
        ' Form1.CLB_for_cleaning is rebuilt immediately before run_clean is called.
        Form1.run_clean()
    End Sub


    ''' <summary>
    ''' Worked example with a 300 x 60 client area and a border of 2. picCsize is 56, both labels
    ''' start at x = 58, lblLwidth = 300 - 112 - 4 = 184, and the clean picture sits at x = 242.
    ''' With a font height of 15, lblSTop is 17 and lblSheight is 60 - 4 - 17 = 39. Without any of
    ''' the three pictures, picCsize is 2, so the labels start at 4 and are 292 wide.
    ''' </summary>
    Private Sub main_panel_control_resize(sender As Object, e As System.EventArgs)
        ' The visibility flags are the shared ones last set by add_main_panel_control, not per
        ' panel, so every banner's layout follows the most recent build.
        If picCleanVisible Or picAnalyseVisable Or picSettingsVisable Then

            picCsize = sender.clientrectangle.height - (picBborderDistance * 2) 'as area = width we already know
        Else
            picCsize = picBborderDistance
        End If

        lblLTop = picBborderDistance
        lblLleft = picBborderDistance + picCsize
        lblLheight = acdb_font.Height
        ' Space is reserved on both sides whenever any picture is visible: the left square for
        ' analyse or settings, the right square for clean.
        lblLwidth = sender.clientrectangle.width - (picCsize * 2) - (picBborderDistance * 2)

        lblSTop = lblLTop + lblLheight
        lblSleft = picBborderDistance + picCsize
        lblSheight = sender.clientrectangle.height - (picBborderDistance * 2) - lblSTop
        lblSwidth = lblLwidth
        ' The helpers only copy the fields computed above onto the controls, so those fields must
        ' be set first.
        resize_picC(sender)
        resize_lablL(sender)
        resize_lblS(sender)
        resize_picA(sender)
        resize_picS(sender)

    End Sub
    ''' <summary>
    ''' Finds the clean picture by Name among the panel's children and places it flush with the
    ''' right border.
    ''' </summary>
    Private Sub resize_picC(sender As Object)
        For Each section As Object In sender.controls
            If section.Name = "PictureBox Clean" Then
                With section
                    .top = picBborderDistance
                    .left = sender.clientrectangle.width - picBborderDistance - picCsize
                    .width = picCsize
                    .height = picCsize

                End With
            End If

        Next
    End Sub
    Private Sub resize_lablL(sender As Object)
        For Each section As Object In sender.controls
            If section.Name = "LabelLarge" Then
                With section
                    .top = lblLTop
                    .left = lblLleft
                    .width = lblLwidth
                    .height = lblLheight
                End With
            End If

        Next

    End Sub
    Private Sub resize_lblS(ByRef sender As Object)
        For Each section As Object In sender.controls
            If section.Name = "LabelSmall" Then
                With section
                    .top = lblSTop
                    .left = lblSleft
                    .width = lblSwidth
                    .height = lblSheight
                End With
            End If

        Next

    End Sub
    ''' <summary>
    ''' The analyse picture takes the left square, the same square the settings picture also uses.
    ''' </summary>
    Private Sub resize_picA(ByRef sender As Object)
        For Each section As Object In sender.controls
            If section.Name = "PictureBox Analyse" Then
                With section
                    .top = picBborderDistance
                    .left = picBborderDistance
                    .width = picCsize
                    .height = picCsize
                End With
            End If

        Next

    End Sub
    ''' <summary>
    ''' Placed exactly where resize_picA puts the analyse picture, so with both visible they
    ''' overlap.
    ''' </summary>
    Private Sub resize_picS(ByRef sender As Object)
        For Each section As Object In sender.controls
            If section.Name = "PictureBox Settings" Then
                With section

                    .top = picBborderDistance
                    .left = picBborderDistance
                    .width = picCsize
                    .height = picCsize
                End With
            End If

        Next

    End Sub
    ''' <summary>
    ''' Walks every direct child of Form1.Panel_Start_left, giving each the normal image (or the
    ''' normal colour if that throws) and setting Tag back to 0. This re-enables hover and click for
    ''' every panel there. Panels outside that container are not touched.
    ''' </summary>
    Private Sub main_panel_control_reset()
        For Each section In Form1.Panel_Start_left.Controls
            Try
                section.backgroundimage = acdb_graphic_bmp_normal
            Catch ex As Exception
                section.backcolor = acdb_graphics_backcolor_normal
            End Try

            ' This check runs after the normal image was applied above. Controls named "spacer"
            ' then have that image and their Image removed. The Try swallows the cast error for a
            ' "spacer" that is not a Label.
            If section.name = "spacer" Then
                Try
                    With CType(section, Label)
                        .Image = Nothing
                        .BackgroundImage = Nothing
                    End With
                Catch ex As Exception

                End Try
            End If
            ' Clearing Tag for every child, not just the last selected one, is what guarantees a
            ' single selection after the caller marks its panel with 2.
            section.tag = 0
        Next

    End Sub

End Module
