''' <summary>
''' Builds and runs a page where the user manages their own file and registry locations. The
''' locations are stored as entries of the form "DATA&gt;type&gt;folder&gt;name&gt;" in
''' Form1.CLB_userown, and the Files and Registry views show and edit each entry's checked state.
''' build_userown_page creates a panel with a description label and four picture buttons. Each
''' button's MouseDown handler clears everything below the buttons and builds its own view: a
''' checked list of file entries, a checked list of registry entries, an entry form for a new
''' location, or a list for removing locations. Picture buttons use Tag 0 for idle and 1 for
''' selected, and the Resize handlers place controls by their Name. Module-level flags carry an
''' unsaved new entry across handlers, so leaving the entry form through another button or radio
''' first prompts to save it.
''' </summary>
Module Module4
    Private selected_area As String

    ''' <summary>
    ''' Current height of the four picture buttons. It starts at the Add New bitmap's height and is
    ''' recalculated by userown_panel_resize. The list and add/remove views read it so that they
    ''' start just below the buttons, at 8 + btnHeight + 2.
    ''' </summary>
    Private btnHeight As Double = My.Resources.AddNew.Height
    ''' <summary>
    ''' True while the add form holds text that is not yet saved. It is set when either text box
    ''' gets text or a folder is browsed, and cleared when both boxes are empty, on save or on
    ''' cancel. Handlers that would leave or reset the form check it first and call
    ''' new_item_added_move_away.
    ''' </summary>
    Public new_item_added As Boolean
    ''' <summary>
    ''' Outcome of the last save prompt or save attempt. It is True once an entry was saved, the
    ''' prompt was declined or the form was cancelled. It is False when btn1_add_mousedown rejects
    ''' empty fields, which makes the caller stay on the form.
    ''' </summary>
    Private new_item_added_success As Boolean
    ''' <summary>
    ''' While True, the radio handlers show the entry fields whatever the radio's checked state is.
    ''' btn1_add_mousedown sets it False only while it unchecks both radios, so that those handlers
    ''' hide every field instead.
    ''' </summary>
    Private update_addremove As Boolean = True

    ''' <summary>
    ''' Builds the page's root panel, named "userown_locations", inside sender and sizes it to
    ''' sender's client area. reset_buttons looks this panel up in Form1.Panel_Start_Right, so it
    ''' must be placed there for the buttons to reset. sender is late bound and must expose
    ''' ClientRectangle and Controls.
    ''' </summary>
    Public Sub build_userown_page(ByRef sender)
        Dim btnRegistry As PictureBox = New PictureBox
        Dim btnFiles As PictureBox = New PictureBox
        Dim btnAddNew As PictureBox = New PictureBox
        Dim btnRemove As PictureBox = New PictureBox
        Dim tb1 As Label = New Label
        Dim panel1 As Panel = New Panel

        Dim ttip_inst1 As String = "Welcome To User Own Items." & vbCrLf & vbCrLf &
            "Action Of Above Buttons."
        Dim t1 As String = "Files>         Select-Unselect Items Listed. Unselected Items Will Not Be Used."
        Dim t2 As String = "Registry>   Select-Unselect Items Listed. Unselected Items Will Not Be Used."
        Dim t3 As String = "Add New>  Add A New Location To List."
        Dim t4 As String = "Remove>   Delete A Location From List."
        Dim ttip_inst3 As String = "Selections Made In <Files> And <Registry> Are Saved Automaticaly" & vbCrLf &
            "More Help Can Be Found In The Help Pages"

        ' Clears every tip on ToolTip2, so tips set on controls of an earlier page do not stay
        ' before the four button tips are set below.
        Form1.ToolTip2.RemoveAll()
        ' The description label fills the area under the buttons until one of the buttons is
        ' pressed, which disposes it. userown_panel_resize places it by the name "tbDisc".
        With tb1
            .Name = "tbDisc"
            .Text = ttip_inst1 & vbCrLf & vbCrLf & t1 & vbCrLf & t2 & vbCrLf & t3 & vbCrLf & t4 & vbCrLf & vbCrLf & ttip_inst3
            .Visible = True
            .BorderStyle = BorderStyle.FixedSingle
        End With
        ' Each picture button starts with no Tag. The handlers' late-bound "tag = 0" tests treat
        ' Nothing as 0, so every button starts idle. The Name is what the resize and reset code
        ' find the button by.
        With btnFiles
            .Name = "btnAllF"
            .BackgroundImage = My.Resources.files
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Height = btnHeight
            .Cursor = Cursors.Hand
        End With
        Form1.ToolTip2.SetToolTip(btnFiles, "Cleans Single or Multiple Files In The Specified Folder That Match Format.")
        ' MouseDown, not Click, switches views. MouseMove and MouseLeave only swap the hover image
        ' while the button is idle.
        AddHandler btnFiles.MouseDown, AddressOf all_files_mousedown
        AddHandler btnFiles.MouseLeave, AddressOf all_files_MouseLeave
        AddHandler btnFiles.MouseMove, AddressOf all_files_MouseMove

        With btnRegistry
            .Name = "btnAllR"
            .BackgroundImage = My.Resources.registry
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Height = btnHeight
            .Cursor = Cursors.Hand
        End With
        Form1.ToolTip2.SetToolTip(btnRegistry, "Cleans Single or Multiple Registry Items In The Specified Node That Match Format.")
        AddHandler btnRegistry.MouseDown, AddressOf all_reg_mousedown
        AddHandler btnRegistry.MouseLeave, AddressOf all_reg_MouseLeave
        AddHandler btnRegistry.MouseMove, AddressOf all_reg_MouseMove

        With btnAddNew
            .Name = "btnAdd"
            .BackgroundImage = My.Resources.AddNew
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Height = btnHeight
            .Cursor = Cursors.Hand
        End With
        Form1.ToolTip2.SetToolTip(btnAddNew, "Add A New File Or Registry Location To The List.")
        AddHandler btnAddNew.MouseDown, AddressOf addnew_mousedown
        AddHandler btnAddNew.MouseLeave, AddressOf addnew_MouseLeave
        AddHandler btnAddNew.MouseMove, AddressOf addnew_MouseMove

        With btnRemove
            .Name = "btnRemove"
            .BackgroundImage = My.Resources.Remove
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Height = btnHeight
            .Cursor = Cursors.Hand
        End With
        Form1.ToolTip2.SetToolTip(btnRemove, "Remove A File Or Registry Location From The List.")
        AddHandler btnRemove.MouseDown, AddressOf remove_mousedown
        AddHandler btnRemove.MouseLeave, AddressOf remove_MouseLeave
        AddHandler btnRemove.MouseMove, AddressOf remove_MouseMove

        ' Resize is hooked before Width and Height are set, so assigning a new size raises it and
        ' userown_panel_resize lays out the label and buttons at once.
        With panel1
            .Controls.Add(tb1)
            .Controls.Add(btnFiles)
            .Controls.Add(btnRegistry)
            .Controls.Add(btnAddNew)
            .Controls.Add(btnRemove)
            AddHandler .Resize, AddressOf userown_panel_resize

            .Name = "userown_locations"
            .Top = 0
            .Left = 0
            ' Left and Top are 0, so the panel covers sender's whole client area.
            .Width = sender.clientrectangle.width - .Left * 2
            .Height = sender.clientrectangle.height - .Top * 2
            .Tag = 0
        End With
        sender.controls.add(panel1)
    End Sub

    ''' <summary>
    ''' Lays out the children of the "userown_locations" panel by Name: four equal picture buttons
    ''' in a row, 8 pixels from the top with 1-pixel gaps, and whichever view is present
    ''' (description, list or add/remove panel) filling the rest. The button width is a quarter of
    ''' the width left after five gaps. The height follows the bitmap's aspect ratio but never
    ''' exceeds the bitmap's own height. The final height is stored in btnHeight for the views
    ''' created later.
    ''' </summary>
    Private Sub userown_panel_resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim scale As Double = 1
        ' Example: a client width of 405 gives (405 - 5) / 4 = 100 pixels per button, leaving five
        ' 1-pixel gaps because scale is 1.
        Dim panel_width As Double = (sender.clientrectangle.width - (scale * 5)) / 4
        'width/height of the branded buttons
        Dim picture_height_max As Double = My.Resources.AddNew.Height
        Dim picture_width As Double = My.Resources.AddNew.Width
        'height to set the bitmap buttons
        Dim picture_height As Double = My.Resources.AddNew.Height
        Dim picture_ratio As Double = picture_width / picture_height
        Dim new_button_distance As Double = 8                       'distance between bitmap buttons and top of panel

        'gotta stop integer rounding errors, so do each check for the width/height of the
        'button one pixel at a time to get a rough value
        If picture_width > panel_width Then
            Do Until picture_width <= panel_width
                picture_width -= 1
            Loop
        Else
            Do Until picture_width >= panel_width
                picture_width += 1
            Loop
        End If

        ' Example with a 100 x 50 bitmap (ratio 2): a panel_width of 150 grows the width to 150
        ' and the height to 75. That is above 50, so the height is stepped down to 50 and the
        ' width recomputed as 100. Buttons therefore never grow taller than the bitmap, and any
        ' leftover width stays empty on the right.
        picture_height = picture_width / picture_ratio
        If picture_height > picture_height_max Then
            Do Until picture_height <= picture_height_max
                picture_height -= 1
            Loop
            picture_width = picture_height * picture_ratio
        End If
        btnHeight = picture_height
        'now the final width/height has been determined
        'the width of the button is not the original sizes so replace to maintain aspect ratio

        'now that the width height of list-box and actual button are known
        'we can set the location and place of all the objects..events to follow
        For Each ctrl In sender.controls
            Select Case ctrl.name
                ' The description, "clb" list and "AddRemovePanel" cases all place their control 2
                ' pixels below the buttons and stretch it to 2 pixels above the bottom edge. This
                ' is the same top the MouseDown handlers give those controls when they create
                ' them.
                Case "tbDisc"
                    ctrl.top = new_button_distance + btnHeight + 2
                    ctrl.left = scale
                    ctrl.width = sender.clientrectangle.width - (ctrl.left * 2)
                    ctrl.height = (sender.clientrectangle.height - ctrl.top) - 2
                Case "clb"
                    ctrl.top = new_button_distance + btnHeight + 2
                    ctrl.left = scale
                    ctrl.width = sender.clientrectangle.width - (ctrl.left * 2)
                    ctrl.height = (sender.clientrectangle.height - ctrl.top) - 2
                ' Button n (1 to 4) sits n pixels plus n - 1 button widths from the left. With a
                ' width of 100, the lefts are 1, 102, 203 and 304.
                Case "btnAllF"
                    ctrl.top = new_button_distance
                    ctrl.left = scale * 1 + picture_width * 0
                    ctrl.width = picture_width
                    ctrl.height = btnHeight
                Case "btnAllR"
                    ctrl.top = new_button_distance
                    ctrl.left = scale * 2 + picture_width * 1
                    ctrl.width = picture_width
                    ctrl.height = btnHeight
                Case "btnAdd"
                    ctrl.top = new_button_distance
                    ctrl.left = scale * 3 + picture_width * 2
                    ctrl.width = picture_width
                    ctrl.height = btnHeight
                Case "btnRemove"
                    ctrl.top = new_button_distance
                    ctrl.left = scale * 4 + picture_width * 3
                    ctrl.width = picture_width
                    ctrl.height = btnHeight
                Case "AddRemovePanel"
                    ctrl.top = new_button_distance + btnHeight + 2
                    ctrl.left = scale
                    ctrl.width = sender.clientrectangle.width - (ctrl.left * 2)
                    ctrl.height = (sender.clientrectangle.height - ctrl.top) - 2
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Resize handler of the add form's panel. It only sets horizontal positions and keeps the tops
    ''' set in addnew_mousedown. "btn1" and "btnC" split the width into two halves with 2-pixel
    ''' margins, and every other control spans the width less 2 pixels on each side. Example: a
    ''' width of 200 gives btn1 left 2 and width 96, btnC left 102 and width 96, and all others left
    ''' 2 and width 196. btn2 and btn3 share one full-width row, and the radio handlers show only
    ''' one of them.
    ''' </summary>
    Private Sub userown_panel_add_resize(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each ctrl In sender.controls
            With ctrl
                If .name = "btn1" Then
                    .left = 2   'optional scaling factor
                    .width = (sender.clientrectangle.width / 2) - 4
                ElseIf .name = "btnC" Then
                    .left = (sender.clientrectangle.width / 2) + 2
                    .width = (sender.clientrectangle.width / 2) - 4
                Else
                    .left = 2   'optional scaling factor
                    .width = sender.clientrectangle.width - .left * 2
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Resize handler of the remove panel. The first pass sizes "CLB_RemoveItem" to fill the panel
    ''' except for a btnHeight strip at the bottom, and keeps its height in scale. The second pass
    ''' puts "btn1" and "btnC" side by side at that height, so the buttons sit directly under the
    ''' list whatever order the controls are in. Example: a panel height of 300 with btnHeight 40
    ''' gives a list height of 260, and both buttons get top 260. Without a list control, scale
    ''' stays 0 and the buttons move to the top.
    ''' </summary>
    Private Sub userown_panel_remove_resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim scale As Double
        For Each ctrl In sender.controls
            With ctrl
                If .Name = "CLB_RemoveItem" Then
                    .top = 0
                    .left = 2   'optional scaling factor
                    .width = sender.clientrectangle.width - (.left * 2)
                    .height = (sender.clientrectangle.height - .top) - btnHeight
                    scale = .height
                End If
            End With
        Next

        For Each ctrl In sender.controls
            With ctrl
                If .name = "btn1" Then
                    .top = scale
                    .left = 2   'optional scaling factor
                    .width = (sender.clientrectangle.width / 2) - 4
                ElseIf .name = "btnC" Then
                    .top = scale
                    .left = (sender.clientrectangle.width / 2) + 2
                    .width = (sender.clientrectangle.width / 2) - 4
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Handles ItemCheck for the Files and Registry lists. ItemCheck is raised before the item's
    ''' state changes, so the new state is read from e.NewValue rather than from the list. The row
    ''' text "folder\name" is turned back into the "folder&gt;name&gt;" piece that appears inside
    ''' stored entries.
    ''' </summary>
    Private Sub clb_checkchange(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        Dim build_string As String
        Dim folder As String
        Dim file As String
        Dim temp As String = sender.Items.Item(e.Index).ToString

        ' Splits at the last backslash, scanning from the end down to the second character.
        ' "C:\Temp\*.log" splits at position 8 into folder "C:\Temp" and file "*.log", which gives
        ' build_string "C:\Temp>*.log>".
        For i = Len(temp) To 2 Step -1
            If Mid(temp, i, 1) = "\" Then
                folder = Mid(temp, 1, i - 1)
                file = Mid(temp, i + 1)
                Exit For
            End If
        Next
        build_string = folder & ">" & file & ">"

        ' Every stored entry containing build_string, compared without case, takes the list
        ' item's new checked state. The match ignores the type segment, so a file entry and a
        ' registry entry with the same location and name change together.
        For i = 0 To Form1.CLB_userown.Items.Count - 1
            temp = Form1.CLB_userown.Items(i)
            If InStr(Form1.CLB_userown.Items(i), build_string, CompareMethod.Text) Then
                If e.NewValue = CheckState.Checked Then
                    Form1.CLB_userown.SetItemChecked(i, True)
                Else
                    Form1.CLB_userown.SetItemChecked(i, False)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps new_item_added meaning "either text box has text". Typing into txt1 sets the flag,
    ''' makes the box's background white and returns lbl1 to its normal colour after
    ''' btn1_add_mousedown turned it red. Emptying txt1 clears the flag only if txt2 is empty too,
    ''' and in that case both labels go back to normal.
    ''' </summary>
    Private Sub TextBox_txt1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim black_hole As Boolean = False
        If sender.text <> "" Then
            new_item_added = True
            sender.backcolor = Color.White
            For Each ctrl In sender.parent.controls
                If ctrl.name = "lbl1" Then ctrl.forecolor = SystemColors.ControlText
            Next
        Else
            For Each ctrl In sender.parent.controls
                If ctrl.name = "txt2" Then
                    If ctrl.text = "" Then
                        new_item_added = False
                        black_hole = True
                    End If
                End If
            Next
        End If
        If black_hole = True Then
            For Each ctrl In sender.parent.controls
                If ctrl.name = "lbl1" Then ctrl.forecolor = SystemColors.ControlText
                If ctrl.name = "lbl2" Then ctrl.forecolor = SystemColors.ControlText
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TextBox_txt1_TextChanged for txt2, which checks txt1 when emptied. When a radio
    ''' handler clears txt1 and then txt2 (their order in the panel), the first change leaves the
    ''' flag alone if txt2 still holds text. The second change clears it, so the flag ends False.
    ''' </summary>
    Private Sub TextBox_txt2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim black_hole As Boolean = False
        If sender.text <> "" Then
            new_item_added = True
            sender.backcolor = Color.White
            For Each ctrl In sender.parent.controls
                If ctrl.name = "lbl2" Then ctrl.forecolor = SystemColors.ControlText
            Next
        Else
            For Each ctrl In sender.parent.controls
                If ctrl.name = "txt1" Then
                    If ctrl.text = "" Then
                        new_item_added = False
                        black_hole = True
                    End If
                End If
            Next
        End If
        If black_hole = True Then
            For Each ctrl In sender.parent.controls
                If ctrl.name = "lbl1" Then ctrl.forecolor = SystemColors.ControlText
                If ctrl.name = "lbl2" Then ctrl.forecolor = SystemColors.ControlText
            Next
        End If
    End Sub

    ''' <summary>
    ''' Asks whether to save the pending entry. sender's parent is the panel that holds the add
    ''' form's panel, so on Yes this finds that child panel's "btn1" and runs btn1_add_mousedown as
    ''' if ADD were clicked. That call sets new_item_added_success to True only when both fields are
    ''' filled. On No the flag is set True, so the caller goes on and the entry is dropped. Callers
    ''' exit when the flag is False afterwards.
    ''' </summary>
    Public Sub new_item_added_move_away(sender)
        Dim p1 As Panel = sender.parent
        Dim msg As MsgBoxResult
        msg = MsgBox("Save New Item", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Application.ProductName)
        If msg = MsgBoxResult.Yes Then
            For i As Integer = 0 To p1.Controls.Count - 1
                If TypeOf p1.Controls(i) Is Panel Then
                    Dim ctrlp1 As Panel = p1.Controls(i)
                    Dim ctrlbtn1 As Button
                    For y As Integer = 0 To ctrlp1.Controls.Count - 1
                        If ctrlp1.Controls(y).Name = "btn1" Then ctrlbtn1 = ctrlp1.Controls(y) : btn1_add_mousedown(ctrlbtn1, Nothing)
                    Next
                End If
            Next
        Else
            new_item_added_success = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the stored file entries as a checked list. It acts only when the button is idle (Tag
    ''' 0), so pressing the selected button again does nothing. A pending new entry is offered for
    ''' saving first, and if saving fails the current view stays as it is.
    ''' </summary>
    Private Sub all_files_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim p1 As Panel = sender.parent
        Dim clb As CheckedListBox = New CheckedListBox
        If sender.tag = 0 Then
            If new_item_added = True Then
                new_item_added_move_away(sender)
                If new_item_added_success = False Then Exit Sub
                new_item_added = False
            End If
            selected_area = "files"
            ' reset_buttons returns all four buttons to idle and re-enables Form1's panels before
            ' this button is marked selected. Only this button therefore shows its click image.
            reset_buttons()
            With sender
                .tag = 1
                .backgroundimage = My.Resources.filesclick
                .refresh()
                ' Disposes every child except the four picture buttons. This removes the
                ' description, the previous list or the add/remove panel before the new view is
                ' added.
                For Each ctrl In p1.Controls
                    Select Case ctrl.name
                        Case "btnAllF"
                        Case "btnAllR"
                        Case "btnAdd"
                        Case "btnRemove"
                        Case Else : ctrl.dispose()
                    End Select
                Next
            End With

            'now that old buttons have been disposed
            'sender is free so assign sender object to listbox for selcting by user
            Dim temp As String
            Dim folder, file As String
            With clb
                .Name = "clb"
                .BorderStyle = BorderStyle.FixedSingle
                ' The 8 and 2 match new_button_distance and the gap used by userown_panel_resize.
                ' That handler repositions the list by its name "clb" on later resizes.
                .Top = 8 + btnHeight + 2
                .Left = 2
                .Width = p1.ClientRectangle.Width - (.Left * 2)
                .Height = (p1.ClientRectangle.Height - .Top) - 2
                .CheckOnClick = True
            End With

            ' Stored file entries have the form "DATA>File>folder>name>", and the prefix test
            ' ignores case. Example: "DATA>File>C:\Temp>*.log>" becomes the row "C:\Temp\*.log"
            ' with the entry's checked state.
            For i As Integer = 0 To Form1.CLB_userown.Items.Count - 1
                temp = Form1.CLB_userown.Items(i)
                If UCase(Mid(temp, 1, Len("data>file>"))) = UCase("data>file>") Then
                    temp = Mid(temp, Len("data>file>") + 1)
                    folder = Mid(temp, 1, InStr(temp, ">", CompareMethod.Text) - 1)
                    temp = Mid(temp, InStr(temp, ">", CompareMethod.Text) + 1)
                    file = Mid(temp, 1, InStr(temp, ">", CompareMethod.Text) - 1)
                    temp = Mid(temp, InStr(temp, ">", CompareMethod.Text) + 1)
                    ' Rows get their checked state while being added, before ItemCheck is hooked
                    ' below, so filling the list never runs clb_checkchange.
                    If Form1.CLB_userown.GetItemChecked(i) Then
                        clb.Items.Add(folder & "\" & file, True)
                    Else
                        clb.Items.Add(folder & "\" & file, False)
                    End If
                End If
            Next
            ' Each tick change in this list, by mouse or keyboard, copies its new checked state
            ' back to the matching stored entries through clb_checkchange.
            AddHandler clb.ItemCheck, AddressOf clb_checkchange
            p1.Controls.Add(clb)
        End If
    End Sub

    ''' <summary>
    ''' Hover images change only while the button is idle, so the selected button keeps its click
    ''' image.
    ''' </summary>
    Private Sub all_files_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.tag = 0 Then sender.BackgroundImage = My.Resources.files
    End Sub

    Private Sub all_files_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If sender.tag = 0 Then sender.BackgroundImage = My.Resources.fileshover
    End Sub

    ''' <summary>
    ''' Same as all_files_mousedown but for entries with the "data&gt;registry&gt;" prefix. Each row
    ''' shows the registry location and value name joined by a backslash.
    ''' </summary>
    Private Sub all_reg_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim p1 As Panel = sender.parent
        Dim clb As CheckedListBox = New CheckedListBox
        If sender.tag = 0 Then
            If new_item_added = True Then
                new_item_added_move_away(sender)
                If new_item_added_success = False Then Exit Sub
                new_item_added = False
            End If
            selected_area = "reg"
            reset_buttons()
            With sender
                .tag = 1
                .backgroundimage = My.Resources.registryclick
                .refresh()
                For Each ctrl In p1.Controls
                    Select Case ctrl.name
                        Case "btnAllF"
                        Case "btnAllR"
                        Case "btnAdd"
                        Case "btnRemove"
                        Case Else : ctrl.dispose()
                    End Select
                Next
            End With

            Dim temp As String
            Dim folder, file As String
            'now that old buttons have been disposed
            'sender is free so assign sender object to listbox for selcting by user
            With clb
                .Name = "clb"
                .BorderStyle = BorderStyle.FixedSingle
                .Top = 8 + btnHeight + 2
                .Left = 2
                .Width = p1.ClientRectangle.Width - (.Left * 2)
                .Height = (p1.ClientRectangle.Height - .Top) - 2
                .CheckOnClick = True
            End With

            For i As Integer = 0 To Form1.CLB_userown.Items.Count - 1
                temp = Form1.CLB_userown.Items(i)
                ' Example: "DATA>Registry>HKEY_CURRENT_USER\Software\Demo>Count>" gives the row
                ' "HKEY_CURRENT_USER\Software\Demo\Count".
                If UCase(Mid(temp, 1, Len("data>registry>"))) = UCase("data>registry>") Then
                    temp = Mid(temp, Len("data>registry>") + 1)
                    folder = Mid(temp, 1, InStr(temp, ">", CompareMethod.Text) - 1)
                    temp = Mid(temp, InStr(temp, ">", CompareMethod.Text) + 1)
                    file = Mid(temp, 1, InStr(temp, ">", CompareMethod.Text) - 1)
                    temp = Mid(temp, InStr(temp, ">", CompareMethod.Text) + 1)
                    If Form1.CLB_userown.GetItemChecked(i) Then
                        clb.Items.Add(folder & "\" & file, True)
                    Else
                        clb.Items.Add(folder & "\" & file, False)
                    End If
                End If
            Next
            ' Each tick change in this list, by mouse or keyboard, copies its new checked state
            ' back to the matching stored entries through clb_checkchange.
            AddHandler clb.ItemCheck, AddressOf clb_checkchange
            p1.Controls.Add(clb)
        End If
    End Sub

    Private Sub all_reg_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.tag = 0 Then sender.BackgroundImage = My.Resources.registry
    End Sub

    Private Sub all_reg_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If sender.tag = 0 Then sender.BackgroundImage = My.Resources.registryhover
    End Sub

    ''' <summary>
    ''' Replaces the view under the buttons with the entry form for a new location. The form holds
    ''' two radios for the entry type, a label and text box each for location and name, ADD and
    ''' CANCEL, and buttons that open Regedit or a folder browser.
    ''' </summary>
    Private Sub addnew_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim p1 As Panel = sender.parent
        Dim addremovepanel As Panel = New Panel         'panel used to remove/add new locations
        Dim clb As CheckedListBox = New CheckedListBox
        If sender.tag = 0 Then
            reset_buttons()
            With sender
                .tag = 1
                .backgroundimage = My.Resources.AddNewclick
                .refresh()
                For Each ctrl In p1.Controls
                    Select Case ctrl.name
                        Case "btnAllF"
                        Case "btnAllR"
                        Case "btnAdd"
                        Case "btnRemove"
                        Case Else : ctrl.dispose()
                    End Select
                Next
            End With

            Dim rad1 As RadioButton = New RadioButton
            Dim rad2 As RadioButton = New RadioButton
            Dim txt1 As TextBox = New TextBox
            Dim txt2 As TextBox = New TextBox
            Dim lbl1 As Label = New Label
            Dim lbl2 As Label = New Label
            Dim btn1 As Button = New Button
            Dim btn2 As Button = New Button
            Dim btn3 As Button = New Button
            Dim btn4 As Button = New Button
            ' Controls are stacked from top 2, with new_top running down. First come the radios,
            ' then the label and box for the location, then the label and box for the name. ADD
            ' and CANCEL share the next row, and the Regedit and folder-browser buttons share the
            ' row after that.
            Dim new_top As Double
            new_top = 2
            ' All fields start hidden; checking a radio shows them.
            With rad1
                .Name = "rad1"
                .Text = "File"
                .Top = new_top
                .Checked = False
            End With
            AddHandler rad1.CheckedChanged, AddressOf Rad1_CheckedChanged
            new_top = new_top + rad1.Height + 2
            With rad2
                .Name = "rad2"
                .Text = "Registry"
                .Top = new_top
                .Checked = False
            End With
            AddHandler rad2.CheckedChanged, AddressOf Rad2_CheckedChanged
            new_top = new_top + rad2.Height + 2
            With lbl1
                .Name = "lbl1"
                .AutoEllipsis = True
                .Text = "Enter The Folder or Registry Location"
                .Top = new_top
                .Visible = False
            End With
            new_top = new_top + lbl1.Height + 2
            With txt1
                .Name = "txt1"
                .Text = ""
                .Top = new_top
                .Visible = False
            End With
            AddHandler txt1.TextChanged, AddressOf TextBox_txt1_TextChanged
            new_top = new_top + txt1.Height + 4
            With lbl2
                .Name = "lbl2"
                .AutoEllipsis = True
                .Text = "Enter The File or Registry Name. Wildcards *? Can Be Used"
                .Top = new_top
                .Visible = False
            End With
            new_top = new_top + lbl2.Height + 2
            With txt2
                .Name = "txt2"
                .Text = ""
                .Top = new_top
                .Visible = False
            End With
            AddHandler txt2.TextChanged, AddressOf TextBox_txt2_TextChanged
            new_top = new_top + txt2.Height + 8
            ' make button
            With btn1
                .Name = "btn1"
                .Text = "ADD"
                .Top = new_top
                .BackColor = Module1.acdb_graphics_backcolor_hover
                .Visible = False
                .Cursor = Cursors.Hand
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            ' The radio handlers set btn1's Tag to "File" or "Registry", and that Tag becomes the
            ' type segment of the saved entry.
            AddHandler btn1.Click, AddressOf btn1_add_mousedown
            ' make button
            With btn4
                .Name = "btnC"
                .Text = "CANCEL"
                .Top = new_top
                .BackColor = Module1.acdb_graphics_backcolor_hover
                .Visible = False
                .Cursor = Cursors.Hand
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            AddHandler btn4.Click, AddressOf btnC_mousedown
            new_top = new_top + btn1.Height + 8
            ' make button
            With btn2
                .Name = "btn2"
                .Text = "Open Regedit"
                .Top = new_top
                .BackColor = Module1.acdb_graphics_backcolor_hover
                .Visible = False
                .Cursor = Cursors.Hand
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            AddHandler btn2.Click, AddressOf btn2_mousedown
            ' make button
            With btn3
                .Name = "btn3"
                .Text = "Open Folder Explorer"
                .Top = new_top
                .BackColor = Module1.acdb_graphics_backcolor_hover
                .Visible = False
                .Cursor = Cursors.Hand
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            new_top = new_top + btn1.Height + 8
            AddHandler btn3.Click, AddressOf btn3_mousedown
            'now that old buttons have been disposed
            'AddRemovePanel is free so assign AddRemovePanel object to radio buttons for selcting by user
            With addremovepanel
                .Controls.Add(rad1)
                .Controls.Add(rad2)
                .Controls.Add(lbl1)
                .Controls.Add(lbl2)
                .Controls.Add(txt1)
                .Controls.Add(txt2)
                .Controls.Add(btn1)
                .Controls.Add(btn2)
                .Controls.Add(btn3)
                .Controls.Add(btn4)
                ' Resize is hooked before the size is set, so userown_panel_add_resize gives the
                ' controls their widths once the panel is sized.
                AddHandler .Resize, AddressOf userown_panel_add_resize

                .Name = "AddRemovePanel"
                .AutoScroll = True
                ' Placed under the buttons like the lists. userown_panel_resize finds it again by
                ' the name "AddRemovePanel".
                .Top = 8 + btnHeight + 2
                .Left = 0
                .Width = p1.ClientRectangle.Width
                .Height = (p1.ClientRectangle.Height - .Top) - 2
            End With
            p1.Controls.Add(addremovepanel)

            ' Clearing the flag first keeps Rad1_CheckedChanged from prompting when rad1 is
            ' checked on the next line. That handler then shows the file fields because
            ' update_addremove is True.
            new_item_added = False
            rad1.Checked = True
            ' Form1's panels stay disabled until an entry is saved, the form is cancelled, or
            ' another picture button runs reset_buttons.
            Form1.Panel_Start_left.Enabled = False      'disbale navigation while processing a new item entry
            Form1.Panel_Controls.Enabled = False
        End If
    End Sub

    Private Sub addnew_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.tag = 0 Then sender.BackgroundImage = My.Resources.AddNew
    End Sub

    Private Sub addnew_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If sender.tag = 0 Then sender.BackgroundImage = My.Resources.AddNewhover
    End Sub

    ''' <summary>
    ''' Shows every stored file entry and then every registry entry as unchecked rows. Here a tick
    ''' only marks the row for removal by btn1_remove_mousedown; no ItemCheck handler is hooked, so
    ''' ticks do not touch the stored checked state.
    ''' </summary>
    Private Sub remove_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim p1 As Panel = sender.parent                     'panel object that contains control that is being edited
        Dim addremovepanel As Panel = New Panel             'panel used to remove/add new locations
        Dim btn1 As Button = New Button                     'remove button
        Dim btn2 As Button = New Button                     'cancel button
        Dim clb1 As CheckedListBox = New CheckedListBox     'checked list box..by default populated with locations currently in bottom half of app
        Dim i As Integer
        Dim top As Double = 0

        If sender.tag = 0 Then
            If new_item_added = True Then
                new_item_added_move_away(sender)
                If new_item_added_success = False Then Exit Sub
                new_item_added = False
            End If
            reset_buttons()
            With sender
                .tag = 1
                .backgroundimage = My.Resources.Removeclick
                .refresh()
                For Each ctrl In p1.Controls
                    Select Case ctrl.name
                        Case "btnAllF"
                        Case "btnAllR"
                        Case "btnAdd"
                        Case "btnRemove"
                        Case Else : ctrl.dispose()
                    End Select
                Next
            End With

            Dim temp As String
            Dim folder, file As String
            'now that old buttons have been disposed
            'sender is free so assign sender object to listbox for selcting by user
            With clb1
                ' These sizes are taken from the new panel before it is sized.
                ' userown_panel_remove_resize lays out the list and both buttons again once the
                ' panel's width and height are assigned below.
                .Name = "CLB_RemoveItem"
                .Top = 0
                .CheckOnClick = True
                .Height = (addremovepanel.ClientRectangle.Height - btn1.Height) - 4
                .Width = (addremovepanel.ClientRectangle.Width - .Left * 2)
                .BorderStyle = BorderStyle.FixedSingle
            End With

            ' Files come first, then registry entries. Rows of both kinds look alike,
            ' "folder\name", and removal matches either type.
            For i = 0 To Form1.CLB_userown.Items.Count - 1
                temp = Form1.CLB_userown.Items(i)
                If UCase(Mid(temp, 1, Len("data>file>"))) = UCase("data>file>") Then
                    temp = Mid(temp, Len("data>file>") + 1)
                    folder = Mid(temp, 1, InStr(temp, ">", CompareMethod.Text) - 1)
                    temp = Mid(temp, InStr(temp, ">", CompareMethod.Text) + 1)
                    file = Mid(temp, 1, InStr(temp, ">", CompareMethod.Text) - 1)
                    temp = Mid(temp, InStr(temp, ">", CompareMethod.Text) + 1)
                    clb1.Items.Add(folder & "\" & file, False)
                End If
            Next
            For i = 0 To Form1.CLB_userown.Items.Count - 1
                temp = Form1.CLB_userown.Items(i)
                If UCase(Mid(temp, 1, Len("data>registry>"))) = UCase("data>registry>") Then
                    temp = Mid(temp, Len("data>registry>") + 1)
                    folder = Mid(temp, 1, InStr(temp, ">", CompareMethod.Text) - 1)
                    temp = Mid(temp, InStr(temp, ">", CompareMethod.Text) + 1)
                    file = Mid(temp, 1, InStr(temp, ">", CompareMethod.Text) - 1)
                    temp = Mid(temp, InStr(temp, ">", CompareMethod.Text) + 1)
                    clb1.Items.Add(folder & "\" & file, False)
                End If
            Next

            ' The REMOVE and CANCEL buttons start directly under the list, REMOVE on the left half
            ' and CANCEL on the right.
            top = clb1.Top + clb1.Height

            ' make button
            With btn1
                .Name = "btn1"
                .Text = "REMOVE"
                .Top = top
                .Left = 2
                .Width = (addremovepanel.ClientRectangle.Width / 2) - 4
                .BackColor = Module1.acdb_graphics_backcolor_hover
                .Visible = True
                .Cursor = Cursors.Hand
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            AddHandler btn1.Click, AddressOf btn1_remove_mousedown
            ' make button
            With btn2
                .Name = "btnC"
                .Text = "CANCEL"
                .Top = top
                .Left = (addremovepanel.ClientRectangle.Width / 2) + 2
                .Width = (addremovepanel.ClientRectangle.Width / 2) - 4
                .BackColor = Module1.acdb_graphics_backcolor_hover
                .Visible = True
                .Cursor = Cursors.Hand
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            AddHandler btn2.Click, AddressOf btnC_mousedown
            'now that old buttons have been disposed
            'AddRemovePanel is free so assign AddRemovePanel object to radio buttons for selcting by user
            With addremovepanel
                .Controls.Add(clb1)
                .Controls.Add(btn1)
                .Controls.Add(btn2)
                AddHandler .Resize, AddressOf userown_panel_remove_resize

                .Name = "AddRemovePanel"
                .AutoScroll = True
                .Top = 8 + btnHeight + 2
                .Left = 0
                .Width = p1.ClientRectangle.Width
                .Height = (p1.ClientRectangle.Height - .Top) - 2
            End With
            p1.Controls.Add(addremovepanel)
        End If
    End Sub

    Private Sub remove_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.tag = 0 Then sender.BackgroundImage = My.Resources.Remove
    End Sub

    Private Sub remove_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If sender.tag = 0 Then sender.BackgroundImage = My.Resources.Removehover
    End Sub

    ''' <summary>
    ''' Sets the entry form up for a file location. It relabels the fields, clears both boxes, tags
    ''' btn1 with "File", shows the folder-browser button and hides the Regedit button. visible
    ''' normally ends up True because update_addremove forces it. It reflects the radio's real state
    ''' only while btn1_add_mousedown unchecks both radios, and then every field is hidden. Any
    ''' pending entry is offered for saving first, and the form is left unchanged if that fails.
    ''' </summary>
    Private Sub Rad1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim p1 As Panel = sender.parent                     'panel object that contains control that is being edited
        Dim visible As Boolean = sender.checked
        If new_item_added = True Then
            new_item_added_move_away(p1)
            If new_item_added_success = False Then Exit Sub
            new_item_added = False
        End If
        If update_addremove = True Then visible = True

        For Each ctrl In p1.Controls
            Select Case ctrl.name
                Case "lbl1"
                    With ctrl
                        .text = "Enter The Folder Location"
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "lbl2"
                    With ctrl
                        .text = "Enter The File Extention [wildcards *? can be used}"
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "txt1"
                    With ctrl
                        .text = ""
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "txt2"
                    With ctrl
                        .text = ""
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "btn1"
                    With ctrl
                        If visible = True Then .Visible = True Else .visible = False
                        .tag = "File"
                    End With
                Case "btnC"
                    With ctrl
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "btn2"
                    With ctrl
                        .visible = False
                    End With
                Case "btn3"
                    With ctrl
                        If visible = True Then .Visible = True Else .visible = False
                    End With
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Registry counterpart of Rad1_CheckedChanged. It sets the registry labels and the tag
    ''' "Registry", shows the Regedit button and hides the folder-browser button.
    ''' </summary>
    Private Sub Rad2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim p1 As Panel = sender.parent                     'panel object that contains control that is being edited
        Dim visible As Boolean = sender.checked
        If new_item_added = True Then
            new_item_added_move_away(p1)
            If new_item_added_success = False Then Exit Sub
            new_item_added = False
        End If
        If update_addremove = True Then visible = True

        For Each ctrl In p1.Controls
            Select Case ctrl.name
                Case "lbl1"
                    With ctrl
                        .text = "Enter The Registry Location"
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "lbl2"
                    With ctrl
                        .text = "Enter The Value Name"
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "txt1"
                    With ctrl
                        .text = ""
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "txt2"
                    With ctrl
                        .text = ""
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "btn1"
                    With ctrl
                        If visible = True Then .Visible = True Else .visible = False
                        .tag = "Registry"
                    End With
                Case "btnC"
                    With ctrl
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "btn2"
                    With ctrl
                        If visible = True Then .Visible = True Else .visible = False
                    End With
                Case "btn3"
                    With ctrl
                        .visible = False
                    End With
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Removes the ticked rows of "CLB_RemoveItem" and one matching stored entry for each, after a
    ''' confirmation that names the count. sender is REMOVE, so its parent is the remove panel that
    ''' holds the list.
    ''' </summary>
    Private Sub btn1_remove_mousedown(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim p1 As Panel = sender.parent                     'panel object that contains control that is being edited
        Dim box1 As CheckedListBox
        Dim checked_cnt As Integer = 0
        Dim msg As MsgBoxResult
        Dim idx, j As Integer           'index and indexer
        Dim temp_item As String
        Dim search1, search2 As String  'compare objects

        For Each ctrl In p1.Controls
            If TypeOf ctrl Is CheckedListBox Then
                If ctrl.Name = "CLB_RemoveItem" Then
                    box1 = ctrl
                    For idx = 0 To box1.Items.Count - 1
                        If box1.GetItemChecked(idx) = True Then checked_cnt += 1
                    Next
                    ' Nothing is removed unless at least one row is ticked and the user answers
                    ' Yes.
                    If checked_cnt > 0 Then
                        msg = MsgBox("Remove The " & checked_cnt & " Items", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Application.ProductName)
                        If msg = MsgBoxResult.Yes Then
                            ' Walks from the last row down, so RemoveAt does not shift rows that
                            ' are still to be visited.
                            For idx = box1.Items.Count - 1 To 0 Step -1
                                If box1.GetItemChecked(idx) = True Then
                                    temp_item = box1.Items(idx)
                                    ' Splits at the last backslash as clb_checkchange does:
                                    ' "C:\Temp\*.log" gives search1 "C:\Temp>" and search2
                                    ' "*.log>". The row removes one stored entry of either type
                                    ' that ends in exactly both pieces, compared without case.
                                    For j = Len(temp_item) To 2 Step -1
                                        If Mid(temp_item, j, 1) = "\" Then
                                            search1 = Mid(temp_item, 1, j - 1) & ">"
                                            search2 = Mid(temp_item, j + 1) & ">"

                                            ' Searches from the end and stops at the first match,
                                            ' so when two stored entries match, only the later one
                                            ' is removed.
                                            For i As Integer = Form1.CLB_userown.Items.Count - 1 To 0 Step -1
                                                temp_item = Form1.CLB_userown.Items(i)
                                                If UCase(temp_item).EndsWith(UCase(">" & search1 & search2)) Then
                                                    Form1.CLB_userown.Items.RemoveAt(i)
                                                    Exit For
                                                End If
                                            Next
                                            ' The row is removed even when no stored entry
                                            ' matched. A row with no backslash after its first
                                            ' character stays in the list and removes nothing.
                                            box1.Items.RemoveAt(idx)
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                        Else
                            Exit Sub
                        End If
                    Else
                        MsgBox("No Item Has Been Selected", MsgBoxStyle.Exclamation, Application.ProductName)
                        Exit Sub
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds and saves an entry from the form. Both boxes must be filled. An empty box turns its
    ''' label red and takes focus; when both are empty, txt2 ends up with focus because it is
    ''' selected last. In that case new_item_added_success stays False, so callers of
    ''' new_item_added_move_away stay on the form. sender is ADD, whose Tag holds "File" or
    ''' "Registry".
    ''' </summary>
    Private Sub btn1_add_mousedown(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim save_item As String = "DATA>"
        Dim p1 As Panel = sender.parent                     'panel object that contains control that is being edited
        Dim data1 As String = ""
        Dim data2 As String = ""
        Dim txt1 As TextBox
        Dim txt2 As TextBox
        Dim lbl1 As Label
        Dim lbl2 As Label
        Dim abort_flag As Boolean = False

        new_item_added_success = False

        For Each ctrl In p1.Controls
            Select Case ctrl.name
                Case "txt1"
                    data1 = ctrl.text
                    txt1 = ctrl
                Case "txt2"
                    data2 = ctrl.text
                    txt2 = ctrl
                Case "lbl1"
                    lbl1 = ctrl
                Case "lbl2"
                    lbl2 = ctrl
            End Select
        Next
        If data1 = "" Then
            txt1.Select()
            lbl1.ForeColor = Color.Red
            abort_flag = True
        End If
        If data2 = "" Then
            lbl2.ForeColor = Color.Red
            txt2.Select()
            abort_flag = True
        End If
        If abort_flag = True Then Exit Sub

        ' Example: Tag "File", folder "C:\Temp" and name "*.log" give "DATA>File>C:\Temp>*.log>".
        ' The Files view finds this entry by its case-insensitive "data>file>" prefix.
        save_item = save_item & sender.tag & ">"
        save_item = save_item & data1 & ">"
        save_item = save_item & data2 & ">"

        ' Added checked, so a new entry starts out ticked in its Files or Registry list.
        Form1.CLB_userown.Items.Add(save_item, True)        'UDPATE DATA IN SETTINGS
        new_item_added_success = True
        new_item_added = False
        ' With update_addremove False, unchecking each radio makes its handler hide all fields
        ' instead of showing them. new_item_added is already False, so those handlers do not
        ' prompt. The form is left with no radio chosen, ready for another entry.
        update_addremove = False
        For Each ctrl In p1.Controls
            Select Case ctrl.name
                Case "rad1"
                    With ctrl
                        .checked = False
                    End With
                Case "rad2"
                    With ctrl
                        .checked = False
                    End With
            End Select
        Next
        update_addremove = True
        ' Navigation comes back only after a successful save. A rejected save returns above with
        ' the panels still disabled.
        Form1.Panel_Start_left.Enabled = True
        Form1.Panel_Controls.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the registry editor. Regedit reopens at the key stored in its LastKey value, so that
    ''' value is set first. A failure to write it is ignored, and the editor still starts.
    ''' </summary>
    Private Sub btn2_mousedown(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            My.Computer.Registry.SetValue(  _
                 "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", _
                 "LastKey", _
                 "My Computer")
        Catch ex As Exception
            'sorry, could not find key
        End Try

        Try
            System.Diagnostics.Process.Start("regedit")
        Catch ex As Exception
            MsgBox("AN ERROR OCCURED TRYING TO OPEN REGEDIT", MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder, starting at My Computer and without creating new ones, and
    ''' copies the path into txt1. An empty SelectedPath ends the handler without changing anything.
    ''' Setting txt1's text also raises its TextChanged handler.
    ''' </summary>
    Private Sub btn3_mousedown(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FBD As FolderBrowserDialog = New FolderBrowserDialog
        With FBD
            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .ShowDialog()
        End With
        FBD.Dispose()
        If FBD.SelectedPath = "" Then Exit Sub
        Dim p1 As Panel = sender.parent
        For i As Integer = 0 To p1.Controls.Count - 1
            If p1.Controls(i).Name = "txt1" Then
                p1.Controls(i).Text = FBD.SelectedPath
                new_item_added = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closes the add or remove form without saving. sender is CANCEL inside the form's panel, so
    ''' its grandparent is the "userown_locations" panel. Disposing every non-button child there
    ''' removes the form and leaves the area below the buttons empty. reset_buttons then returns all
    ''' four buttons to idle. The flags are set first so that no save prompt follows.
    ''' </summary>
    Private Sub btnC_mousedown(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim p1 As Panel = sender.parent
        p1 = p1.Parent
        new_item_added_success = True
        new_item_added = False
        For Each ctrl In p1.Controls
            Select Case ctrl.name
                Case "btnAllF"
                Case "btnAllR"
                Case "btnAdd"
                Case "btnRemove"
                Case Else : ctrl.dispose()
            End Select
        Next
        reset_buttons()
        Form1.Panel_Start_left.Enabled = True
        Form1.Panel_Controls.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns every picture button of the page to its normal image and idle Tag 0, so each one can
    ''' be pressed again, and re-enables Form1's two panels. It finds the page by name inside
    ''' Form1.Panel_Start_Right, so buttons on a page placed elsewhere are not reset.
    ''' </summary>
    Private Sub reset_buttons()
        For x As Integer = 0 To Form1.Panel_Start_Right.Controls.Count - 1
            If Form1.Panel_Start_Right.Controls(x).Name = "userown_locations" Then
                For i As Integer = 0 To Form1.Panel_Start_Right.Controls(x).Controls.Count - 1
                    Select Case Form1.Panel_Start_Right.Controls(x).Controls(i).Name
                        Case "btnAllR"
                            Form1.Panel_Start_Right.Controls(x).Controls(i).BackgroundImage = My.Resources.registry
                            Form1.Panel_Start_Right.Controls(x).Controls(i).Tag = 0
                        Case "btnAllF"
                            Form1.Panel_Start_Right.Controls(x).Controls(i).BackgroundImage = My.Resources.files
                            Form1.Panel_Start_Right.Controls(x).Controls(i).Tag = 0
                        Case "btnAdd"
                            Form1.Panel_Start_Right.Controls(x).Controls(i).BackgroundImage = My.Resources.AddNew
                            Form1.Panel_Start_Right.Controls(x).Controls(i).Tag = 0
                        Case "btnRemove"
                            Form1.Panel_Start_Right.Controls(x).Controls(i).BackgroundImage = My.Resources.Remove
                            Form1.Panel_Start_Right.Controls(x).Controls(i).Tag = 0
                    End Select
                Next
            End If
        Next
        Form1.Panel_Start_left.Enabled = True
        Form1.Panel_Controls.Enabled = True
    End Sub

End Module
