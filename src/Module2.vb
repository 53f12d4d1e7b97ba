' Builds one settings row as a Panel inside a caller's container, with large and small labels,
' clean and analyse picture buttons, a checkbox and a dropdown, each shown or hidden by the
' caller's flags. The initial checkbox and dropdown states come from the registry, or from Form1's
' checked menu list for "settings>" tags, and user changes are written back to the registry. Each
' Resize reads child visibility and sizes into shared module fields, computes a layout, then small
' helpers apply it to children found by Name. The clean and analyse buttons copy the panel's
' matching menu entries into Form1.CLB_for_cleaning before starting Form1's run.
Imports Microsoft.Win32

Module Module2
    ''' <summary>
    ''' Layout results shared by every panel this module builds; they are only valid during one
    ''' resize pass, which recomputes them all before the resize helpers read them.
    ''' </summary>
    Dim picCsize, picCleft, picCtop As Double
    ''' <summary>
    ''' Margin in pixels between the panel edge and its children; it is doubled for the label width
    ''' margins and quadrupled (2 * 4 = 8) for the checkbox's left edge.
    ''' </summary>
    Dim picBborderDistance As Integer = 2
    Dim picBsize, picBleft, picBtop As Double
    Dim lblLTop As Double
    Dim lblLleft, lblLheight, lblLwidth As Double
    Dim lblSTop As Double
    Dim lblSleft, lblSheight, lblSwidth As Double
    Dim cbTop, cbLeft, cbWidth As Double
    ''' <summary>
    ''' Visibility flags, set when the panel is built and refreshed from the actual child controls
    ''' on every resize.
    ''' </summary>
    Dim picCleanVisible, picAnalyseVisable, picCheckboxVisable, picDropdownVisable As Boolean
    ''' <summary>
    ''' When False, cb_checkchange stops copying a general checkbox's state onto the checkboxes in
    ''' Form1.Panel_Start_Right; other code can switch it off to change those boxes without a
    ''' feedback loop.
    ''' </summary>
    Public updateCheckbox As Boolean = True
    ''' <summary>
    ''' The ByRef arguments are only read here. msgL and msgS must hold at least one character,
    ''' because their last character is cut off. dropdown_data must be an array: element 0 is the
    ''' registry value name (or a "settings&gt;" key) and elements 1 and up are the dropdown
    ''' choices. sender must expose a Controls collection.
    ''' </summary>
    Sub add_main_panel_control_settings(ByRef sender As Object, ByRef mycolor As Color, ByRef Banner_top As Double, ByRef Banner_left As Double, ByRef banner_width As Double, ByRef banner_height As Double, ByRef msgL As String, ByRef msgS As String, ByRef clean_button As Boolean, ByRef analyse_button As Boolean, ByRef checkbox_button As Boolean, ByRef checkstate_button As Boolean, ByRef dropdown_button As Boolean, ByRef dropdown_data As Array, ByRef AllowPanelClick As Boolean)
        Dim pnl As New Panel
        Dim picC As New PictureBox
        Dim picA As New PictureBox
        Dim lblL As New Label
        Dim lblS As New Label
        Dim cb As New CheckBox
        Dim dd As New ComboBox

        'BUTTON CLEAN
        With picC
            .Name = "PictureBox Clean"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            Try
                ' If the resource cannot be loaded, the clean button falls back to
                ' acdb_graphic_bmp_clean.
                .BackgroundImage = My.Resources.cleanbutton
            Catch ex As Exception
                .BackgroundImage = acdb_graphic_bmp_clean
            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            .Cursor = Cursors.Hand
            If clean_button = True Then
                .Visible = True
                picCleanVisible = True
            Else
                .Visible = False
                picCleanVisible = False
            End If
        End With
        'BUTTON ANALYSE
        With picA
            .Name = "PictureBox Analyse"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            Try
                ' If this assignment fails, the analyse button has no image until the first mouse
                ' leave sets one.
                .BackgroundImage = acdb_graphic_bmp_analyse
            Catch ex As Exception

            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            .Cursor = Cursors.Hand
            If analyse_button = True Then
                .Visible = True
                picAnalyseVisable = True
            Else
                .Visible = False
                picAnalyseVisable = False
            End If
        End With
        Dim string_temp As String
        'LABEL LARGE
        With lblL
            .AutoSize = False
            .AutoEllipsis = True
            .Name = "LabelLarge"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            Try
                ' Shows the text after the first ">" with the final character dropped:
                ' "AREA>Cache>" gives "Cache". With no ">", InStr returns 0, so the whole string
                ' minus its last character is used. For "ABC>", the part after ">" is empty, Mid
                ' with length -1 throws, and the Catch yields "ABC".
                string_temp = Mid(msgL, InStr(msgL, ">", CompareMethod.Text) + 1)
                string_temp = Mid(string_temp, 1, Len(string_temp) - 1)
            Catch ex As Exception
                string_temp = Mid(msgL, 1, Len(msgL) - 1)
            End Try
            .Text = string_temp
            ' The Tag keeps the full prefix, minus only the trailing character.
            .Tag = Mid(msgL, 1, Len(msgL) - 1)
            If AllowPanelClick = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
            .ForeColor = acdb_graphics_forecolor_normal
            .TextAlign = ContentAlignment.MiddleLeft
            ' Records the label's default height, because resize uses it as the row height for the
            ' buttons and the checkbox centring.
            lblLheight = .Height
        End With
        'LABEL SMALL
        With lblS
            .AutoSize = False
            .AutoEllipsis = True
            .Name = "LabelSmall"
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
            .ForeColor = Color.Black
            ' The small label drops the last character from its text but keeps the untrimmed msgS
            ' in its Tag.
            .Text = Mid(msgS, 1, Len(msgS) - 1)
            .TextAlign = ContentAlignment.TopLeft
            .Tag = msgS
            If AllowPanelClick = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
        End With

        'CHECKBOX
        With cb
            .Name = "Settings CheckBox"
            .AutoSize = False
            .BackColor = Color.Transparent
            ' The full msgL, including the trailing ">", becomes the checkbox Text, which
            ' cb_checkchange compares against its fixed setting names.
            .Text = msgL
            ' The square size leaves little room for a caption, so the Text acts mainly as a key.
            .Width = .Height
            If checkbox_button = True Then
                .Visible = True
                picCheckboxVisable = True
            Else
                .Visible = False
                picCheckboxVisable = False
            End If
            ' Any failure here, such as an empty dropdown_data, leaves the checkbox at its default
            ' Unchecked state.
            Try
                .Tag = dropdown_data(0)
                ' A tag starting with "settings>" (matched without regard to case) takes its state
                ' from Form1.CLB_MenuItems instead of the registry. For example,
                ' "settings>Browser" becomes Checked if any checked menu item begins with
                ' "Browser".
                If UCase(Mid(.Tag, 1, 9)) = UCase("settings>") Then
                    Dim myreg As String = Mid(dropdown_data(0), 10)
                    Dim myregvalue As Object = "Unchecked"
                    Dim mystring As String
                    For i As Integer = 0 To Form1.CLB_MenuItems.Items.Count - 1
                        mystring = Form1.CLB_MenuItems.Items(i)
                        If UCase(Mid(mystring, 1, Len(myreg))) = UCase(myreg) Then
                            If Form1.CLB_MenuItems.GetItemChecked(i) = True Then
                                myregvalue = "Checked"
                            End If
                        End If
                    Next
                    Select Case myregvalue
                        Case "Checked"
                            .CheckState = CheckState.Checked
                        Case "Unchecked"
                            .CheckState = CheckState.Unchecked
                    End Select
                Else
                    Dim myregvalue As Object = Nothing
                    ' Reads the value named by the Tag. A missing value returns "0" and a missing
                    ' key returns Nothing; neither matches a Case, so the box stays unchecked.
                    myregvalue = My.Computer.Registry.GetValue(acdb_registry_path, .Tag, "0")
                    Select Case myregvalue
                        Case "Checked"
                            .CheckState = CheckState.Checked
                        Case "Unchecked"
                            .CheckState = CheckState.Unchecked
                    End Select
                End If
            Catch ex As Exception

            End Try
            cbWidth = .Width
        End With
        'DROPDOWN
        With dd
            .Name = "Settings Dropdown"
            ' The dropdown takes over the large label's slot, so exactly one of the two is
            ' visible.
            If dropdown_button = True Then
                lblL.Visible = False
                .Visible = True
                picDropdownVisable = True
            Else
                lblL.Visible = True
                .Visible = False
                picDropdownVisable = False
            End If
            'Load cbo
            For i As Integer = 1 To UBound(dropdown_data)
                Try
                    dd.Items.Add(dropdown_data(i))
                Catch ex As Exception

                End Try
            Next

            Try
                .Tag = dropdown_data(0)
                Dim myreg As Object = Nothing
                ' Restores the saved index: a stored "2" selects the third item, and a missing
                ' value falls back to "0". An index outside the item list throws, and the
                ' exception is swallowed, so the dropdown keeps whatever selection it had.
                myreg = My.Computer.Registry.GetValue(acdb_registry_path, .Tag, "0")
                .SelectedIndex = CInt(Val(myreg))
            Catch ex As Exception

            End Try
        End With

        With pnl
            .Controls.Add(picC)
            .Controls.Add(picA)
            .Controls.Add(lblL)
            .Controls.Add(lblS)
            .Controls.Add(cb)
            .Controls.Add(dd)
            ' Click handling is wired only when panel clicks are allowed, which matches the hand
            ' cursor set on the labels.
            If AllowPanelClick = True Then
                AddHandler .Click, AddressOf main_panel_control_settings_mousedown
                AddHandler lblL.Click, AddressOf main_panel_control_settings_mousedown
                AddHandler lblS.Click, AddressOf main_panel_control_settings_mousedown
            End If
            ' These handlers are attached before Width and Height are set below, so any change
            ' from the default size raises Resize and lays out the children.
            AddHandler .Resize, AddressOf main_panel_control_settings_resize
            AddHandler .MouseMove, AddressOf main_panel_control_settings_mousemove
            AddHandler .MouseLeave, AddressOf main_panel_control_settings_mouseleave
            AddHandler picC.MouseMove, AddressOf main_panel_control_settings_mousemove
            AddHandler picC.MouseLeave, AddressOf main_panel_control_settings_mouseleave
            AddHandler picA.MouseMove, AddressOf main_panel_control_settings_mousemove
            AddHandler picA.MouseLeave, AddressOf main_panel_control_settings_mouseleave
            AddHandler lblL.MouseMove, AddressOf main_panel_control_settings_mousemove
            AddHandler lblL.MouseLeave, AddressOf main_panel_control_settings_mouseleave
            AddHandler lblS.MouseMove, AddressOf main_panel_control_settings_mousemove
            AddHandler lblS.MouseLeave, AddressOf main_panel_control_settings_mouseleave
            AddHandler picC.MouseDown, AddressOf clean_control_settings_mousedown
            AddHandler picA.MouseDown, AddressOf analyse_control_settings_mousedown
            ' The change handlers are attached only after the initial states are loaded, so
            ' loading neither writes the registry nor mirrors to other checkboxes.
            AddHandler cb.CheckedChanged, AddressOf cb_checkchange
            AddHandler dd.SelectedIndexChanged, AddressOf dd_selectionchange

            ' The clean and analyse handlers use the panel's Name (the full msgL) as the prefix
            ' for matching menu items.
            .Name = msgL
            .BackColor = mycolor
            .ForeColor = acdb_graphics_forecolor_normal
            .BorderStyle = BorderStyle.None
            .Top = Banner_top
            .Left = Banner_left
            .Width = banner_width
            .Height = banner_height
            .Cursor = Cursors.Hand
            .Tag = 0
        End With
        sender.controls.add(pnl)
    End Sub
    Private Sub dd_selectionchange(ByVal sender As Object, e As EventArgs)
        ' Stores the selected index as a string under the value named by the dropdown's Tag, the
        ' same value read back when the panel is built.
        My.Computer.Registry.SetValue(acdb_registry_path, sender.Tag, sender.selectedindex.ToString, RegistryValueKind.String)
    End Sub


    Private Sub cb_checkchange(ByVal sender As Object, e As EventArgs)
        ' These five named settings store the CheckState name ("Checked" or "Unchecked") under the
        ' checkbox's Tag, the exact strings the build code matches on reload.
        If sender.text = "UNSELECTED AREA's>" Then
            If sender.name = "Settings CheckBox" Then
                My.Computer.Registry.SetValue(acdb_registry_path, sender.Tag, sender.CheckState.ToString, RegistryValueKind.String)
            End If
        ElseIf sender.text = "CREATE LOG FILE>" Then
            If sender.name = "Settings CheckBox" Then
                My.Computer.Registry.SetValue(acdb_registry_path, sender.Tag, sender.CheckState.ToString, RegistryValueKind.String)
            End If
        ElseIf sender.text = "WARN ABOUT OPEN WEB BROWSERS>" Then
            If sender.name = "Settings CheckBox" Then
                My.Computer.Registry.SetValue(acdb_registry_path, sender.Tag, sender.CheckState.ToString, RegistryValueKind.String)
            End If
        ElseIf sender.text = "SEND TO VAULT (PRO Version Only)>" Then
            If sender.name = "Settings CheckBox" Then
                My.Computer.Registry.SetValue(acdb_registry_path, sender.Tag, sender.CheckState.ToString, RegistryValueKind.String)
            End If
        ElseIf sender.text = "AUTO PROGRAM UPDATES (PRO Version Only)>" Then
            If sender.name = "Settings CheckBox" Then
                My.Computer.Registry.SetValue(acdb_registry_path, sender.Tag, sender.CheckState.ToString, RegistryValueKind.String)
            End If
        Else
            ' Every other checkbox copies its state onto each checkbox in Form1.Panel_Start_Right
            ' whose Tag begins, ignoring case, with this Text. For example, "BROWSER>" matches the
            ' Tag "Browser>Cache".
            If updateCheckbox = True Then
                For i As Integer = 0 To Form1.Panel_Start_Right.Controls.Count - 1
                    If TypeOf Form1.Panel_Start_Right.Controls(i) Is CheckBox Then
                        Dim mycheckbox As CheckBox = Form1.Panel_Start_Right.Controls(i)
                        If UCase(sender.text) = UCase(Mid(mycheckbox.Tag, 1, Len(sender.text))) Then
                            If sender.Checked = True Then
                                mycheckbox.Checked = True
                            Else
                                mycheckbox.Checked = False
                            End If
                        End If
                    End If
                Next
            Else
            End If
        End If
    End Sub
    Private Sub main_panel_control_settings_mousedown(ByVal sender As Object, ByVal e As MouseEventArgs)

    End Sub
    ''' <summary>
    ''' Only picture boxes with a matching Name change to their hover image; the labels and the
    ''' panel share this handler but are left unchanged.
    ''' </summary>
    Private Sub main_panel_control_settings_mousemove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If sender.name = "PictureBox Clean" Then
            sender.BackgroundImage = My.Resources.cleanbuttonhover
        End If
        If sender.name = "PictureBox Analyse" Then
            sender.BackgroundImage = My.Resources.maghover
        End If
        If sender.name = "PictureBox Settings" Then
            sender.BackgroundImage = My.Resources.cog_settingshover
        End If
    End Sub
    ''' <summary>
    ''' Restores the normal images. Analyse gets My.Resources.mag here, not the image set at
    ''' creation.
    ''' </summary>
    Private Sub main_panel_control_settings_mouseleave(ByVal sender As Object, ByVal e As EventArgs)

        If sender.name = "PictureBox Clean" Then
            sender.BackgroundImage = My.Resources.cleanbutton
        End If
        If sender.name = "PictureBox Analyse" Then
            sender.BackgroundImage = My.Resources.mag
        End If
        If sender.name = "PictureBox Settings" Then
            sender.BackgroundImage = My.Resources.cog_settings
        End If
    End Sub
    Private Sub settings_control_settings_mousedown(ByVal sender As Object, ByVal e As MouseEventArgs)
    End Sub
    ''' <summary>
    ''' The analyse button's parent panel Name selects the menu entries whose text starts with it
    ''' (case-sensitive).
    ''' </summary>
    Private Sub analyse_control_settings_mousedown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim mydirectory As String
        If TypeOf sender Is Panel Then
            mydirectory = sender.name
        Else
            mydirectory = sender.parent.name
        End If

        'build CLBforcleaning object based on checked or unchecked submenu items
        Dim i As Integer
        ' When the "Check Unselected Areas" value is missing it defaults to "Checked", so
        ' unchecked entries are included as well. A missing key gives Nothing, so they are left
        ' out.
        Dim mylistbox As String = My.Computer.Registry.GetValue(acdb_registry_path, "Check Unselected Areas", "Checked")
        ' Cleared first so the list holds only this panel's entries when run_analyse reads it.
        Form1.CLB_for_cleaning.Items.Clear()
        For i = 0 To Form1.CLB_MenuItems.Items.Count - 1
            If Mid(Form1.CLB_MenuItems.Items(i), 1, Len(mydirectory)) = mydirectory Then
                If Form1.CLB_MenuItems.GetItemChecked(i) = False Then
                    If mylistbox = "Checked" Then
                        Form1.CLB_for_cleaning.Items.Add(Form1.CLB_MenuItems.Items(i))
                    End If
                Else
                    Form1.CLB_for_cleaning.Items.Add(Form1.CLB_MenuItems.Items(i))
                    If Form1.CLB_MenuItems.GetItemChecked(i) = True Then
                        ' Ticks the entry just appended, which is the last one, so checked menu
                        ' entries stay checked in the cleaning list.
                        Form1.CLB_for_cleaning.SetItemChecked(Form1.CLB_for_cleaning.Items.Count - 1, True)
                    End If
                End If
            End If
        Next
        Form1.run_analyse()
    End Sub
    ''' <summary>
    ''' Builds the same list as analyse_control_settings_mousedown, then calls run_clean instead of
    ''' run_analyse.
    ''' </summary>
    Private Sub clean_control_settings_mousedown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim mydirectory As String
        If TypeOf sender Is Panel Then
            mydirectory = sender.name
        Else
            mydirectory = sender.parent.name
        End If

        'build CLBforcleaning object based on checked or unchecked submenu items
        Dim i As Integer
        Dim mylistbox As String = My.Computer.Registry.GetValue(acdb_registry_path, "Check Unselected Areas", "Checked")
        Form1.CLB_for_cleaning.Items.Clear()
        For i = 0 To Form1.CLB_MenuItems.Items.Count - 1
            If Mid(Form1.CLB_MenuItems.Items(i), 1, Len(mydirectory)) = mydirectory Then
                If Form1.CLB_MenuItems.GetItemChecked(i) = False Then
                    If mylistbox = "Checked" Then
                        Form1.CLB_for_cleaning.Items.Add(Form1.CLB_MenuItems.Items(i))
                    End If
                Else
                    Form1.CLB_for_cleaning.Items.Add(Form1.CLB_MenuItems.Items(i))
                    If Form1.CLB_MenuItems.GetItemChecked(i) = True Then
                        Form1.CLB_for_cleaning.SetItemChecked(Form1.CLB_for_cleaning.Items.Count - 1, True)
                    End If
                End If
            End If
        Next
        Form1.run_clean()
    End Sub
    ''' <summary>
    ''' Refreshes the heights and visibility flags from the children, computes every position, then
    ''' applies them.
    ''' </summary>
    Private Sub main_panel_control_settings_resize(ByVal sender As Object, ByVal e As EventArgs)

        Dim i As Integer
        'label larg must be visited before lblS label
        For i = 0 To CInt(sender.controls.count - 1)
            If sender.controls(i).name = "LabelLarge" Then
                lblLheight = sender.controls(i).height
            End If
            If sender.controls(i).name = "PictureBox Clean" Then
                If sender.controls(i).visible = True Then
                    picCleanVisible = True
                Else
                    picCleanVisible = False
                End If
            End If
            If sender.controls(i).name = "PictureBox Analyse" Then
                If sender.controls(i).visible = True Then
                    picAnalyseVisable = True
                Else
                    picAnalyseVisable = False
                End If
            End If
            If sender.controls(i).name = "Settings CheckBox" Then
                ' The checkbox height is used as its width, which matches the square size set at
                ' creation.
                cbWidth = sender.controls(i).height
                If sender.controls(i).visible = True Then
                    picCheckboxVisable = True
                Else
                    picCheckboxVisable = False
                End If
            End If
            If sender.controls(i).name = "Settings Dropdown" Then
                If sender.controls(i).visible = True Then
                    picDropdownVisable = True
                Else
                    picDropdownVisable = False
                End If
            End If
        Next
        If picCheckboxVisable = True Then
            ' Centres the checkbox on the large label row. With a row height of 23 and a checkbox
            ' of 17, the top is 2 + 11.5 - 8.5 = 5.
            cbTop = picBborderDistance + ((lblLheight / 2) - (cbWidth / 2))
            cbLeft = picBborderDistance * 4
        Else
            ' Zeroing cbWidth when the checkbox is hidden lets both labels start at the left edge.
            cbTop = 0
            cbLeft = 0
            cbWidth = 0
        End If
        If picCleanVisible = True Then
            ' The clean button is a square the size of the row, placed top-right. With a client
            ' width of 300 and a row height of 23, its left edge is 300 - 23 - 2 = 275.
            picCsize = lblLheight
            picCtop = picBborderDistance
            picCleft = sender.clientrectangle.width - picCsize - picBborderDistance
        Else
            picCsize = 0
            picCtop = 0
            picCleft = 0
        End If
        If picAnalyseVisable = True Then
            picBsize = lblLheight
            ' The analyse button sits directly below the clean button, at the same right edge.
            picBtop = picBborderDistance + lblLheight
            picBleft = sender.clientrectangle.width - picBsize - picBborderDistance
        Else
            picBsize = 0
            picBtop = 0
            picBleft = 0
        End If
        lblLTop = picBborderDistance
        lblLleft = cbWidth
        ' The large label stops short of the clean button. With a width of 300, cbWidth 17 and a
        ' button size of 23, its width is 300 - 17 - 4 - 23 = 256.
        lblLwidth = sender.clientrectangle.width - lblLleft - (picBborderDistance * 2) - picCsize
        lblSTop = lblLTop + lblLheight
        lblSleft = cbWidth
        ' The small label fills the remaining height. With a client height of 60 and lblSTop 25,
        ' its height is 60 - 4 - 25 = 31.
        lblSheight = sender.clientrectangle.height - (picBborderDistance * 2) - lblSTop
        ' The small label stops short of the analyse button, which shares its row.
        lblSwidth = sender.clientrectangle.width - lblSleft - (picBborderDistance * 2) - picBsize
        ' The checkbox is sent to the back first, and the label and dropdown are brought to the
        ' front later, so they draw above it where they overlap.
        resize_checkbox(sender)
        resize_settings_picC(sender)
        resize_settings_lablL(sender)
        resize_settings_lblS(sender)
        resize_settings_picA(sender)
        resize_settings_dd(sender)

    End Sub
    ''' <summary>
    ''' Each resize helper finds its child by Name, so renaming a control at creation breaks its
    ''' layout. The dropdown reuses the large label's bounds.
    ''' </summary>
    Private Sub resize_settings_dd(ByVal sender As Object)
        For Each mycontrol In sender.controls
            If mycontrol.Name = "Settings Dropdown" Then
                If picDropdownVisable Then
                    With mycontrol
                        .top = lblLTop
                        .left = lblLleft
                        .width = lblLwidth
                        .height = lblLheight
                        .bringtofront()
                    End With
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' The checkbox is only moved; its size stays as set at creation.
    ''' </summary>
    Private Sub resize_checkbox(ByVal sender As Object)
        For Each mycontrol In sender.controls
            If mycontrol.Name = "Settings CheckBox" Then
                With mycontrol
                    .top = cbTop
                    .left = cbLeft
                    .sendtoback()
                End With
            End If
        Next
    End Sub

    Private Sub resize_settings_picC(ByVal sender As Object)
        For Each mycontrol In sender.controls
            If mycontrol.Name = "PictureBox Clean" Then
                With mycontrol
                    .top = picCtop
                    .left = picCleft
                    .width = picCsize
                    .height = picCsize
                End With
            End If
        Next
    End Sub
    ''' <summary>
    ''' When the dropdown is shown, the hidden large label keeps its old bounds.
    ''' </summary>
    Private Sub resize_settings_lablL(ByVal sender As Object)
        For Each mycontrol In sender.controls
            If mycontrol.Name = "LabelLarge" Then
                If Not picDropdownVisable Then
                    With mycontrol
                        .top = lblLTop
                        .left = lblLleft
                        .width = lblLwidth
                        .height = lblLheight
                        .bringtofront()
                    End With
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sizes the small label from the values computed in main_panel_control_settings_resize.
    ''' </summary>
    Private Sub resize_settings_lblS(ByRef sender As Object)
        For Each mycontrol In sender.controls
            If mycontrol.Name = "LabelSmall" Then
                With mycontrol
                    .top = lblSTop
                    .left = lblSleft
                    .width = lblSwidth
                    .height = lblSheight
                End With
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sizes are zero when the analyse button is hidden, so it collapses to nothing.
    ''' </summary>
    Private Sub resize_settings_picA(ByRef sender As Object)
        For Each mycontrol In sender.controls
            If mycontrol.Name = "PictureBox Analyse" Then
                With mycontrol
                    .top = picBtop
                    .left = picBleft
                    .width = picBsize
                    .height = picBsize
                End With
            End If
        Next
    End Sub
    Private Sub main_panel_control_settings_reset()

    End Sub

End Module
