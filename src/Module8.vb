''' <summary>
''' Builds a navigable tools menu in Form1's right start panel from the ac3_tools text resource, and
''' launches whatever a row points at. Resource lines that contain "|" are entries. The text before
''' the bar is a "&gt;"-separated folder path; the text after it holds bracketed name, path,
''' default_opt, adv_opt and help fields. A level is identified by the prefix in current_level_name:
''' get_next_level and then get_any_tools fill protoolsmenuitems with the subfolders and tools under
''' that prefix, and add_button turns each into a clickable row panel. Clicking a row either
''' rebuilds the menu with a new prefix or hands the entry to one of the run_ routines, which open a
''' built-in form, run a built-in module page or start an external program.
''' </summary>
Module Module8
    ''' <summary>
    ''' Prefix of the level shown: empty at the top, otherwise a folder path ending in "&gt;", such
    ''' as "Games&gt;Chess&gt;". After a tool is clicked it holds that tool's whole entry line until
    ''' the next click.
    ''' </summary>
    Dim current_level_name As String
    ''' <summary>
    ''' Icon for the row being built. add_button and get_pb_image both write it, so get_pb_image
    ''' returns its result through this field instead of a return value.
    ''' </summary>
    Dim pb_image As Bitmap
    ''' <summary>
    ''' Entries of the current level, rebuilt by get_next_level and extended by get_any_tools. Slot
    ''' 0 is left empty by the ReDim and is skipped when rows are drawn.
    ''' </summary>
    Dim protoolsmenuitems(0) As String

    Dim protools(0) As String
    ''' <summary>
    ''' Row spacing step, read once from the setting when the module is first used; add_button sets
    ''' the panel height from the setting directly.
    ''' </summary>
    Dim cntrHeight As Integer = acdb_settings_buttons_height

    Sub clear_panel_right()
        Form1_Panel_Start_Right_Controls_Clear()
    End Sub


    ''' <summary>
    ''' Shows the top level: the empty prefix matches every entry, and no back row is added because
    ''' there is no parent.
    ''' </summary>
    Sub build_ac3_tools_menu()
        ' Rows start 8 pixels from the top, and each next one is placed a row height plus an 8
        ' pixel gap lower.
        Dim shifting As Double = 8

        current_level_name = ""
        ' get_next_level must run first, because it clears the panel and resets the list that
        ' get_any_tools appends to.
        get_next_level()
        get_any_tools()

        Dim i As Integer

        For i = 0 To protoolsmenuitems.Count - 1
            If protoolsmenuitems(i) <> "" Then
                add_button(shifting, protoolsmenuitems(i))
                shifting = shifting + (cntrHeight + 8)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Collects the distinct next path segments below current_level_name, each kept together with
    ''' the prefix, into protoolsmenuitems.
    ''' </summary>
    Private Sub get_next_level()
        Dim mytextbox As New TextBox
        Dim mathcer_count As Integer = 0
        Dim index_cntr As Integer
        ' Resetting to a single empty element drops the previous level's entries; the panel is
        ' cleared here too, so callers need not do it.
        ReDim protoolsmenuitems(0)
        clear_panel_right()

        ' Loading the resource into a TextBox lets its Lines property split the text into lines.
        mytextbox.Text = My.Resources.ac3_tools
        For index_cntr = 0 To mytextbox.Lines.Count - 1
            Dim line As String = mytextbox.Lines(index_cntr)
            If InStr(line, "|", CompareMethod.Text) <> 0 Then
                ' With an empty prefix Mid returns an empty string, so every entry line matches at
                ' the top level.
                If Mid(line, 1, Len(current_level_name)) = current_level_name Then
                    Dim counter As Integer = Len(current_level_name) + 1
                    ' Scans from the first character after the prefix to the next ">" (kept,
                    ' marking a subfolder) or to the bar (excluded). With prefix "" the line
                    ' "Games>Chess|..." stops at the ">" at 6 and yields "Games>". With prefix
                    ' "Games>" the line "Games>|..." stops at the bar at 7 and yields "Games>",
                    ' the prefix itself, which btn_mousedown leaves out. A top-level tool "|..."
                    ' yields an empty string.
                    Do While counter < Len(line)
                        If Mid(line, counter, 1) = ">" Then
                            Exit Do
                        End If
                        If Mid(line, counter, 1) = "|" Then
                            counter = counter - 1
                            Exit Do
                        End If
                        counter = counter + 1
                    Loop
                    line = Mid(line, 1, counter)
                    Dim flag As Boolean = False
                    ' Case-insensitive duplicate check, so several entries under the same folder
                    ' give one row; the empty slot 0 also absorbs empty results.
                    For mathcer_count = 0 To protoolsmenuitems.Count - 1
                        If UCase(protoolsmenuitems(mathcer_count)) = UCase(line) Then
                            flag = True
                        End If
                    Next
                    If flag = False Then
                        ' Grows the array by one and stores the segment at the new last index.
                        ReDim Preserve protoolsmenuitems(protoolsmenuitems.Count)
                        protoolsmenuitems(protoolsmenuitems.Count - 1) = line
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends the whole entry line of every tool that sits directly at the current level, meaning
    ''' the character right after the prefix is the bar. It does not reset the list, so it relies on
    ''' get_next_level having run.
    ''' </summary>
    Private Sub get_any_tools()
        Dim mytextbox As New TextBox
        Dim mathcer_count As Integer = 0
        Dim index_cntr As Integer
        mytextbox.Text = My.Resources.ac3_tools
        For index_cntr = 0 To mytextbox.Lines.Count - 1
            Dim line As String = mytextbox.Lines(index_cntr)
            If InStr(line, "|", CompareMethod.Text) <> 0 Then
                If Mid(line, 1, Len(current_level_name)) = current_level_name Then
                    If Mid(line, Len(current_level_name) + 1, 1) = "|" Then
                        Dim flag As Boolean = False
                        For mathcer_count = 0 To protoolsmenuitems.Count - 1
                            ' Unlike in get_next_level, this comparison is case-sensitive.
                            If protoolsmenuitems(mathcer_count) = line Then flag = True
                        Next
                        If flag = False Then
                            ReDim Preserve protoolsmenuitems(protoolsmenuitems.Count)
                            protoolsmenuitems(protoolsmenuitems.Count - 1) = line
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates one row: a panel holding a square icon, a top label (lblL) with the name and a lower
    ''' label (lblS) with the help text. Each part is tagged with the untouched txt, so a click
    ''' anywhere can recover the entry. txt is a folder prefix, a "Level &lt;" back entry or a tool
    ''' line; mytop is the row's Top in pixels.
    ''' </summary>
    Private Sub add_button(ByRef mytop As Double, ByRef txt As String)
        Dim my_path As String
        Dim my_helper As String
        Dim cnt As Integer

        Dim mypanel As New Panel
        Dim mybox As New PictureBox
        Dim mylbl_p As New Label
        Dim mylbl_s As New Label
        Dim line As String = txt

        ' Back rows get the previous-arrow icon and keep their full text as the label.
        If Mid(line, 1, 7) = "Level <" Then
            pb_image = My.Resources.Oxygen_Icons_org_Oxygen_Actions_go_previous.ToBitmap
        Else
            pb_image = My.Resources.folder.ToBitmap
            ' Searches back from the second-to-last character, so a folder's trailing ">" is
            ' skipped and its own last segment is kept: "Games>Chess>" finds the ">" at 6 and
            ' becomes "Chess>". For a tool line such as "Games>|name=...", the cut leaves the part
            ' starting at the bar, provided no field value contains ">".
            cnt = Len(line) - 1
            Do While cnt > 0
                If Mid(line, cnt, 1) = ">" Then
                    line = Mid(line, cnt + 1)
                    pb_image = My.Resources.folder.ToBitmap
                    Exit Do
                End If
                cnt = cnt - 1
            Loop

        End If


        ' A line starting with the bar is a tool. Its fields are located by the positions of their
        ' keys, which InStr with CompareMethod.Text finds regardless of case.
        If Mid(line, 1, 1) = "|" Then
            Dim temp As String
            If InStr(line, "name=", CompareMethod.Text) <> 0 Then
                If InStr(line, "path=", CompareMethod.Text) <> 0 Then
                    ' Each field runs from just after its key to two characters before the next
                    ' key, which drops the separating space; it is then trimmed and loses its
                    ' first and last character, the brackets. For "|name=[Notepad] path=[...",
                    ' name= is at 2, so cnt is 7; path= is at 17, so to_lengh is 16. Mid(line, 7,
                    ' 9) gives "[Notepad]", then "Notepad".
                    cnt = InStr(line, "name=", CompareMethod.Text) + 5
                    Dim to_lengh = InStr(line, "path=", CompareMethod.Text) - 1
                    my_path = Trim(Mid(line, cnt, to_lengh - cnt))
                    my_path = Mid(my_path, 2)
                    my_path = Mid(my_path, 1, Len(my_path) - 1)
                Else
                    ' error 
                End If
            End If

            If InStr(line, "path=", CompareMethod.Text) <> 0 Then
                If InStr(line, "default_opt=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(line, "path=", CompareMethod.Text) + 5
                    Dim to_lengh = InStr(line, "default_opt=", CompareMethod.Text) - 1
                    temp = Trim(Mid(line, cnt, to_lengh - cnt))
                    temp = Mid(temp, 2)
                    temp = Mid(temp, 1, Len(temp) - 1)
                    ' For built-in forms, the default_opt value selects which form's own icon is
                    ' shown.
                    If temp = "ac3form" Then
                        If InStr(line, "DEFAULT_OPT=", CompareMethod.Text) <> 0 Then
                            If InStr(line, "ADV_OPT=", CompareMethod.Text) <> 0 Then
                                my_helper = ""
                                ' 12 is the length of "DEFAULT_OPT=".
                                cnt = InStr(line, "DEFAULT_OPT=", CompareMethod.Text) + 12
                                to_lengh = InStr(line, "ADV_OPT=", CompareMethod.Text) - 1
                                my_helper = Trim(Mid(line, cnt, to_lengh - cnt))
                                my_helper = Mid(my_helper, 2)
                                my_helper = Mid(my_helper, 1, Len(my_helper) - 1)
                            Else
                                ' error 
                            End If
                        End If
                        Select Case my_helper
                            Case "form5"
                                pb_image = Form5.Icon.ToBitmap
                            Case "form6"
                                pb_image = Form6.Icon.ToBitmap

                            Case "acmapper_Form1"
                                pb_image = acmapper_Form1.Icon.ToBitmap
                            Case Else

                        End Select
                    ElseIf temp = "ac3mod" Then
                        ' Built-in module entries keep the folder icon unless the name is
                        ' Hibernation.
                        If my_path = "Hibernation" Then
                            pb_image = System.Drawing.SystemIcons.Exclamation.ToBitmap
                        End If
                    Else
                        ' Any other path is treated as a file on disk, and its associated icon
                        ' lands in pb_image.
                        get_pb_image(temp)
                    End If
                Else
                    ' error 
                End If
            End If
            ' The help value, up to the closing "/>", replaces my_helper and becomes the lower
            ' label text; the default_opt value read above was needed only for the icon choice.
            If InStr(line, "help=", CompareMethod.Text) <> 0 Then
                If InStr(line, "/>", CompareMethod.Text) <> 0 Then
                    cnt = InStr(line, "help=", CompareMethod.Text) + 5
                    Dim to_lengh = InStr(line, "/>", CompareMethod.Text) - 1
                    my_helper = Trim(Mid(line, cnt, to_lengh - cnt))
                    my_helper = Mid(my_helper, 2)
                    my_helper = Mid(my_helper, 1, Len(my_helper) - 1)
                Else
                    ' error 
                End If
            End If

        Else
            ' Folder and back rows show their text unchanged as the name.
            my_path = line
        End If

        With mylbl_p
            .Name = "lblL"
            .Tag = txt
            .Text = my_path
            ' Back rows contain "<" and are left-aligned; folder and tool names are centred.
            If InStr(my_path, "<", CompareMethod.Text) <> 0 Then
                .TextAlign = Drawing.ContentAlignment.MiddleLeft
            Else
                .TextAlign = Drawing.ContentAlignment.MiddleCenter
            End If
            .Font = acdb_font
            .Cursor = Cursors.Hand
        End With

        With mylbl_s
            .Name = "lblS"
            .Tag = txt
            .Text = my_helper
            .TextAlign = Drawing.ContentAlignment.MiddleLeft
            .Cursor = Cursors.Hand
        End With

        With mybox
            .Name = "pb"
            .Tag = txt
            .BackgroundImageLayout = ImageLayout.None
            .BorderStyle = BorderStyle.None
            .BackgroundImage = pb_image
            .Cursor = Cursors.Hand
        End With

        mypanel.Controls.Add(mylbl_p)
        mypanel.Controls.Add(mylbl_s)
        mypanel.Controls.Add(mybox)

        ' Every part of the row shares the same click and hover handlers, which work out the row
        ' from the sender.
        AddHandler mylbl_p.MouseClick, AddressOf btn_mousedown
        AddHandler mylbl_s.MouseClick, AddressOf btn_mousedown
        AddHandler mybox.MouseClick, AddressOf btn_mousedown
        AddHandler mypanel.MouseClick, AddressOf btn_mousedown

        AddHandler mylbl_p.MouseMove, AddressOf btn_mousemove
        AddHandler mylbl_s.MouseMove, AddressOf btn_mousemove
        AddHandler mybox.MouseMove, AddressOf btn_mousemove
        AddHandler mypanel.MouseMove, AddressOf btn_mousemove

        AddHandler mylbl_p.MouseLeave, AddressOf btn_mouseleave
        AddHandler mylbl_s.MouseLeave, AddressOf btn_mouseleave
        AddHandler mybox.MouseLeave, AddressOf btn_mouseleave
        AddHandler mypanel.MouseLeave, AddressOf btn_mouseleave

        ' Subscribed before the size is set below, so setting Width and Height raises Resize and
        ' lays out the children. The icon redraw further down then sees the picture box at its
        ' final square size.
        AddHandler mypanel.Resize, AddressOf pnl_resize

        With mypanel
            .Top = mytop
            .Left = 8
            ' The row spans the right panel's client width less an 8 pixel margin on each side.
            .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
            .Height = acdb_settings_buttons_height
            Try
                .BackgroundImage = acdb_graphic_bmp_normal
            Catch ex As Exception

            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            .Cursor = Cursors.Hand
        End With

        'resize and repositioning images
        Try

            ' Redraws the icon into a bitmap the size of the picture box. A box wider than the
            ' icon gets the icon at its own size, offset by half the width difference on both
            ' axes: a 40 pixel box and a 32 pixel icon put it at (4, 4). Otherwise the icon is
            ' scaled to fill the box.
            Dim myimage As New Drawing.Bitmap(mybox.Width, mybox.Height)
            Dim pbg As Graphics = Graphics.FromImage(myimage)
            Dim original_size As Rectangle = New Rectangle(0, 0, pb_image.Width, pb_image.Height)
            Dim new_size As Rectangle = New Rectangle(0, 0, mybox.Width, mybox.Height)
            If new_size.Width > original_size.Width Then
                Dim d_new As Double = (new_size.Width - original_size.Width) / 2
                new_size = New Rectangle(d_new, d_new, original_size.Width, original_size.Height)
            End If
            pbg.Clear(Color.Transparent)
            pbg.DrawImage(pb_image, new_size, original_size, GraphicsUnit.Pixel)
            pbg.Dispose()
            mybox.BackgroundImage = myimage
        Catch ex As Exception

        End Try

        ' Rows are added in call order; their vertical position comes only from mytop.
        Form1.Panel_Start_Right.Controls.Add(mypanel)
    End Sub

    ''' <summary>
    ''' Finds the icon for a tool path whose first segment may be an environment variable written as
    ''' %NAME%, or a plain name before the first backslash. path is ByRef and is rewritten with the
    ''' expanded value when a match is found.
    ''' </summary>
    Private Sub get_pb_image(ByRef path As String)
        Dim my_path As String = path
        Dim keylist As System.Collections.ICollection = Environment.GetEnvironmentVariables.Keys
        Dim valuelist As System.Collections.ICollection = Environment.GetEnvironmentVariables.Values
        Dim my_drive As String = "Error"
        Dim my_program As String = "Error"
        Dim cntr As Integer = 1
        Dim pp As Integer = 0
        Dim cnt2 As Integer = 0
        ' Counts the percent signs; with exactly two, pp becomes the position of the second one.
        ' For "%windir%\notepad.exe" that is 8, giving my_drive "windir" and my_program
        ' "\notepad.exe".
        If Mid(my_path, 1, 1) = "%" Then
            pp = 0
            cnt2 = 1
            Do While cnt2 < Len(my_path) + 1
                If Mid(my_path, cnt2, 1) = "%" Then
                    pp = pp + 1
                End If
                cnt2 = cnt2 + 1
            Loop

            If pp = 2 Then
                cnt2 = 2
                Do While cnt2 < Len(my_path) + 1
                    If Mid(my_path, cnt2, 1) = "%" Then
                        pp = cnt2
                        Exit Do
                    End If
                    cnt2 = cnt2 + 1
                Loop
            Else

            End If

            my_drive = Mid(my_path, 2, pp - 2)
            my_program = Mid(my_path, pp + 1)
        Else

            ' Without a leading percent sign, everything before the first backslash is the name to
            ' look up, and my_program keeps the backslash onward: "C:\x\y.exe" gives "C:" and
            ' "\x\y.exe".
            cnt2 = 1
            Do While cnt2 < Len(my_path) + 1
                If Mid(my_path, cnt2, 1) = "\" Then
                    Exit Do
                End If
                cnt2 = cnt2 + 1
            Loop
            my_drive = Mid(my_path, 1, cnt2 - 1)
            my_program = Mid(my_path, cnt2)

        End If


        ' Looks the name up among environment variable names, ignoring case. On a match, the value
        ' at the same position in the values collection replaces it; with no match, path stays as
        ' given.
        For cntr = 0 To keylist.Count - 1
            If UCase(keylist(cntr).ToString) = UCase(my_drive) Then
                my_path = valuelist(cntr).ToString
                path = my_path + my_program
            End If
        Next

        ' A file whose icon cannot be read falls back to the system error icon.
        Try
            pb_image = Icon.ExtractAssociatedIcon(path).ToBitmap
        Catch ex As Exception
            pb_image = System.Drawing.SystemIcons.Error.ToBitmap

        End Try

    End Sub

    ''' <summary>
    ''' Opens or raises the built-in form named by the entry's default_opt, after optionally
    ''' switching to adv_opt. Fields are cut out the same way as in add_button; the path field is
    ''' only parsed here.
    ''' </summary>
    Private Sub run_builtinprogram(ByRef path As String)
        Dim my_path As String
        Dim my_option As String
        Dim my_advance_option As String
        Dim cnt As Integer
        Dim temp As String

        Dim my_location As String = path

        If InStr(my_location, "|", CompareMethod.Text) <> 0 Then
            If InStr(my_location, "path=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "default_opt=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "path=", CompareMethod.Text) + 5
                    Dim to_lengh = InStr(my_location, "default_opt=", CompareMethod.Text) - 1
                    my_path = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    my_path = Mid(my_path, 2)
                    my_path = Mid(my_path, 1, Len(my_path) - 1)
                Else
                    ' error 
                End If
            Else
                ' error 
            End If
            If InStr(my_location, "default_opt=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "adv_opt=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "default_opt=", CompareMethod.Text) + 12
                    Dim to_lengh = InStr(my_location, "adv_opt=", CompareMethod.Text) - 1
                    temp = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    temp = Mid(temp, 2)
                    my_option = Mid(temp, 1, Len(temp) - 1)
                Else
                    ' error 
                End If
            Else
                ' error 
            End If

            If InStr(my_location, "adv_opt=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "help=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "adv_opt=", CompareMethod.Text) + 8
                    Dim to_lengh = InStr(my_location, "help=", CompareMethod.Text) - 1
                    temp = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    temp = Mid(temp, 2)
                    my_advance_option = Mid(temp, 1, Len(temp) - 1)
                    ' A non-empty adv_opt makes the user choose; Yes replaces the option with it.
                    If my_advance_option <> "" Then
                        Dim result As MsgBoxResult
                        result = MsgBox("Run Using Advance Option", MsgBoxStyle.YesNo)
                        If result = MsgBoxResult.Yes Then
                            my_option = my_advance_option
                        End If
                    End If
                Else
                    ' error 
                End If
            Else
                ' error 
            End If


        Else
            ' error 
        End If

        ' The option is compared in upper case. Each form has a flag named vault, searcher or
        ' mapper under the loaded subkey of acdb_registry_path. A False flag, which is also the
        ' default when the value is missing, shows the form; otherwise the form is only brought to
        ' the front.
        Select Case UCase(my_option)
            Case "FORM5"
                If CBool(My.Computer.Registry.GetValue(acdb_registry_path & "\" & "loaded", "vault", False)) = False Then
                    Form5.Show()
                Else
                    Form5.BringToFront()

                End If
            Case "FORM6"
                If CBool(My.Computer.Registry.GetValue(acdb_registry_path & "\" & "loaded", "searcher", False)) = False Then
                    Form6.Show()
                Else
                    Form6.BringToFront()

                End If
            Case "ACMAPPER_FORM1"
                If CBool(My.Computer.Registry.GetValue(acdb_registry_path & "\" & "loaded", "mapper", False)) = False Then
                    acmapper_Form1.Show()
                Else
                    acmapper_Form1.BringToFront()
                End If

            ' Unknown options do nothing.
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Runs a built-in page named by default_opt, parsing fields as run_builtinprogram does. There
    ''' is no advanced-option prompt here.
    ''' </summary>
    Private Sub run_builtinmodule(ByRef path As String)
        Dim my_path As String
        Dim my_option As String
        Dim my_advance_option As String
        Dim cnt As Integer
        Dim temp As String

        Dim my_location As String = path

        If InStr(my_location, "|", CompareMethod.Text) <> 0 Then
            If InStr(my_location, "path=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "default_opt=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "path=", CompareMethod.Text) + 5
                    Dim to_lengh = InStr(my_location, "default_opt=", CompareMethod.Text) - 1
                    my_path = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    my_path = Mid(my_path, 2)
                    my_path = Mid(my_path, 1, Len(my_path) - 1)
                Else
                    ' error 
                End If
            Else
                ' error 
            End If
            If InStr(my_location, "default_opt=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "adv_opt=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "default_opt=", CompareMethod.Text) + 12
                    Dim to_lengh = InStr(my_location, "adv_opt=", CompareMethod.Text) - 1
                    temp = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    temp = Mid(temp, 2)
                    my_option = Mid(temp, 1, Len(temp) - 1)
                Else
                    ' error 
                End If
            Else
                ' error 
            End If

            If InStr(my_location, "adv_opt=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "help=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "adv_opt=", CompareMethod.Text) + 8
                    Dim to_lengh = InStr(my_location, "help=", CompareMethod.Text) - 1
                    temp = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    temp = Mid(temp, 2)
                    my_advance_option = Mid(temp, 1, Len(temp) - 1)
                Else
                    ' error 
                End If
            Else
                ' error 
            End If


        Else
            ' error 
        End If

        ' Only build_hibernation_page is dispatched, matched without regard to case; other options
        ' do nothing.
        Select Case UCase(my_option)
            Case UCase("build_hibernation_page")
                build_hibernation_page()
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Launches an external program: the path field gives the file, and default_opt, or adv_opt if
    ''' the user accepts it, gives the arguments.
    ''' </summary>
    Private Sub run_systemprogram(ByRef path As String)
        Dim my_path As String
        Dim my_option As String
        Dim my_advance_option As String
        Dim cnt As Integer
        Dim temp As String

        Dim my_location As String = path

        If InStr(my_location, "|", CompareMethod.Text) <> 0 Then
            If InStr(my_location, "path=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "default_opt=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "path=", CompareMethod.Text) + 5
                    Dim to_lengh = InStr(my_location, "default_opt=", CompareMethod.Text) - 1
                    my_path = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    my_path = Mid(my_path, 2)
                    my_path = Mid(my_path, 1, Len(my_path) - 1)
                Else
                    ' error 
                End If
            Else
                ' error 
            End If
            If InStr(my_location, "default_opt=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "adv_opt=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "default_opt=", CompareMethod.Text) + 12
                    Dim to_lengh = InStr(my_location, "adv_opt=", CompareMethod.Text) - 1
                    temp = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    temp = Mid(temp, 2)
                    my_option = Mid(temp, 1, Len(temp) - 1)
                Else
                    ' error 
                End If
            Else
                ' error 
            End If

            If InStr(my_location, "adv_opt=", CompareMethod.Text) <> 0 Then
                If InStr(my_location, "help=", CompareMethod.Text) <> 0 Then
                    cnt = InStr(my_location, "adv_opt=", CompareMethod.Text) + 8
                    Dim to_lengh = InStr(my_location, "help=", CompareMethod.Text) - 1
                    temp = Trim(Mid(my_location, cnt, to_lengh - cnt))
                    temp = Mid(temp, 2)
                    my_advance_option = Mid(temp, 1, Len(temp) - 1)
                    If my_advance_option <> "" Then
                        Dim result As MsgBoxResult
                        result = MsgBox("Run Using Advance Option", MsgBoxStyle.YesNo)
                        If result = MsgBoxResult.Yes Then
                            my_option = my_advance_option
                        End If
                    End If
                Else
                    ' error 
                End If
            Else
                ' error 
            End If


        Else
            ' error 
        End If

        ' my_path is passed ByRef, so start_systemprogram rewrites it to the expanded path.
        start_systemprogram(my_path, my_option)
    End Sub

    ''' <summary>
    ''' Expands a leading %NAME% or first segment against the environment variables exactly as
    ''' get_pb_image does, then starts the process with arg as its argument string.
    ''' </summary>
    Private Sub start_systemprogram(ByRef path As String, ByRef arg As String)
        Dim my_path As String = path
        Dim keylist As System.Collections.ICollection = Environment.GetEnvironmentVariables.Keys
        Dim valuelist As System.Collections.ICollection = Environment.GetEnvironmentVariables.Values
        Dim my_drive As String = "Error"
        Dim my_program As String = "Error"
        Dim cntr As Integer = 1
        Dim pp As Integer = 0
        Dim cnt2 As Integer = 0
        If Mid(my_path, 1, 1) = "%" Then
            pp = 0
            cnt2 = 1
            Do While cnt2 < Len(my_path) + 1
                If Mid(my_path, cnt2, 1) = "%" Then
                    pp = pp + 1
                End If
                cnt2 = cnt2 + 1
            Loop

            If pp = 2 Then
                cnt2 = 2
                Do While cnt2 < Len(my_path) + 1
                    If Mid(my_path, cnt2, 1) = "%" Then
                        pp = cnt2
                        Exit Do
                    End If
                    cnt2 = cnt2 + 1
                Loop
            Else

            End If

            my_drive = Mid(my_path, 2, pp - 2)
            my_program = Mid(my_path, pp + 1)
        Else

            cnt2 = 1
            Do While cnt2 < Len(my_path) + 1
                If Mid(my_path, cnt2, 1) = "\" Then
                    Exit Do
                End If
                cnt2 = cnt2 + 1
            Loop
            my_drive = Mid(my_path, 1, cnt2 - 1)
            my_program = Mid(my_path, cnt2)

        End If

        ' An unmatched name leaves path as given, so a path such as "C:\..." is started unchanged.
        For cntr = 0 To keylist.Count - 1
            If UCase(keylist(cntr).ToString) = UCase(my_drive) Then
                my_path = valuelist(cntr).ToString
                path = my_path + my_program
            End If
        Next

        ' Any start failure, such as a missing file, shows a message instead of propagating.
        Try
            Process.Start(path, arg)
        Catch ex As Exception
            MsgBox("Error Starting Program")
        End Try
    End Sub

    ''' <summary>
    ''' Handles a click on any part of a row. An entry containing the bar is a tool and is
    ''' dispatched by its path field; anything else is a level to open, and the panel is rebuilt for
    ''' it.
    ''' </summary>
    Private Sub btn_mousedown(sender As Object, e As EventArgs)
        Dim shifting As Double = 8
        Dim my_cntr As Integer
        ' The Tag of whichever row part was clicked replaces the current level. The row's panel
        ' keeps no Tag of its own (hover reads it as 0), so its label's is taken.
        If TypeOf sender Is Panel Then
            current_level_name = sender.Controls("lblL").Tag
        Else
            current_level_name = sender.tag
        End If

        ' PATH=[ac3form] marks a built-in form and PATH=[ac3mod] a built-in module; every other
        ' tool is an external program. The menu is not rebuilt after a tool runs.
        If InStr(current_level_name, "|", CompareMethod.Text) <> 0 Then
            If InStr(UCase(current_level_name), UCase("PATH=[ac3form]"), CompareMethod.Text) <> 0 Then
                run_builtinprogram(current_level_name)
            ElseIf InStr(UCase(current_level_name), UCase("PATH=[ac3mod]"), CompareMethod.Text) <> 0 Then
                run_builtinmodule(current_level_name)
            Else
                run_systemprogram(current_level_name)
            End If
        Else

            ' A back row holds "Level <" plus the current prefix, and searching back from the
            ' second-to-last character strips the last segment. "Level <Games>Chess>" finds the
            ' ">" at 13 and leaves "Games>"; "Level <Games>" meets the "<" at 7 first and returns
            ' to the top level "".
            If Mid(current_level_name, 1, 7) = "Level <" Then
                Dim t As Integer
                t = Len(current_level_name) - 1
                Do While t > 0
                    If Mid(current_level_name, t, 1) = ">" Then
                        current_level_name = Mid(current_level_name, 1, t)
                        current_level_name = Trim(Mid(current_level_name, 8))
                        Exit Do
                    End If

                    If Mid(current_level_name, t, 1) = "<" Then
                        current_level_name = ""
                        Exit Do
                    End If
                    t = t - 1
                Loop
            End If


            get_next_level()
            get_any_tools()
            ' Below the top level, the first row is the back entry, carrying the current prefix.
            If current_level_name <> "" Then
                Dim line As String
                line = "Level <" & current_level_name
                add_button(shifting, line)
                shifting = shifting + (cntrHeight + 8)
            End If

            For my_cntr = 0 To protoolsmenuitems.Count - 1
                If protoolsmenuitems(my_cntr) <> "" Then
                    ' Skips the entry equal to the prefix itself, which get_next_level returns for
                    ' tools sitting directly at this level.
                    If UCase(current_level_name) <> UCase(protoolsmenuitems(my_cntr)) Then
                        add_button(shifting, protoolsmenuitems(my_cntr))
                        shifting = shifting + (cntrHeight + 8)
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Highlights the hovered row; events from the labels or picture box act on their parent panel.
    ''' Row panels get no Tag, which the late-bound comparison with 0 treats as equal, so they
    ''' qualify. If the hover bitmap cannot be assigned, the hover colour is used instead.
    ''' </summary>
    Private Sub btn_mousemove(sender As Object, e As EventArgs)
        If TypeOf sender Is Panel Then
            If sender.tag = 0 Then
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_hover
                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_hover
                End Try
            End If
        Else
            If sender.parent.tag = 0 Then
                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_hover
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_hover
                End Try
            End If

        End If
    End Sub

    ''' <summary>
    ''' Restores the normal background when the pointer leaves any part of the row, with the same
    ''' Tag check and colour fallback as btn_mousemove.
    ''' </summary>
    Private Sub btn_mouseleave(sender As Object, e As EventArgs)
        If TypeOf sender Is Panel Then
            If sender.tag = 0 Then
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

    End Sub


    ''' <summary>
    ''' Lays out a row after its size changes. The picture box is a square as tall as the panel, at
    ''' the left; the name label takes one font height across the top to its right; the help label
    ''' fills the rest below. A 40 pixel row with an 18 pixel font gives a 40 by 40 icon, an 18
    ''' pixel name and a 22 pixel help area.
    ''' </summary>
    Private Sub pnl_resize(sender As Object, e As EventArgs)
        Dim pb_size As Double = sender.clientrectangle.height

        For Each myctrl As Control In sender.controls
            Select Case myctrl.Name
                Case "lblL"
                    With myctrl
                        .Top = 0
                        .Left = pb_size
                        .Width = sender.clientrectangle.width - .Left
                        .Height = acdb_font.Height
                    End With
                Case "lblS"
                    With myctrl
                        .Top = acdb_font.Height
                        .Left = pb_size
                        .Width = sender.clientrectangle.width - .Left
                        .Height = sender.clientrectangle.height - acdb_font.Height
                    End With
                Case "pb"
                    With myctrl
                        .Top = 0
                        .Left = 0
                        .Width = pb_size
                        .Height = pb_size
                    End With


            End Select
        Next

    End Sub

End Module
