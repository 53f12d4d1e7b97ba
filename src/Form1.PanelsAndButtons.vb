' Lays out the form's stacked panels as they resize and drives the toolbar picture buttons that
' switch between the start view, the settings menu, a run in progress and the finished page.
' Panel_Main's resize stretches Panel_Start, Panel_AC_Run and Panel_AC_Finished to the same full
' area, so the visible panel decides which view shows, and each panel's own resize then places its
' children. The analyse and clean buttons copy the chosen areas into CLB_for_cleaning, then call
' run_analyse or run_clean. Those hide the start view, show the run panel, block closing through
' CanIbeClosed and run analyse() then build_results_page() synchronously. pb_btn1 on the finished
' page rebuilds the start view and appends the run's info messages to acdb_infomessages.
Partial Public Class Form1

    Private Sub Panel_Start_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel_Start.Resize
        With Panel_Start_left
            .Top = 0
            .Left = 0
            ' The Double from the division is rounded when assigned to the Integer Width, and the
            ' right half copies this width. For example, a client width of 801 gives 400.5, which
            ' rounds to 400 under banker's rounding, so the halves span 800 pixels and leave one
            ' spare pixel at the right.
            .Width = Panel_Start.ClientRectangle.Width / 2
            .Height = Panel_Start.ClientRectangle.Height
        End With
        With Panel_Start_Right
            .Top = 0
            .Left = Panel_Start_left.Left + Panel_Start_left.Width
            .Width = Panel_Start_left.Width
            .Height = Panel_Start_left.Height
        End With
    End Sub

    Private Sub Panel_AC_Run_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel_AC_Run.Resize

        ' Only Label_Skip's width is read here, not its position, so this label can be placed
        ' before Label_Skip is moved. The label spans the panel less a Label_Skip-sized margin on
        ' each side.
        With Label_Run_Current
            .Top = 5
            .Left = Label_Skip.Width + 2
            .AutoSize = False
            .AutoEllipsis = True
            .Width = Panel_AC_Run.ClientRectangle.Width - .Left - Label_Skip.Width
            .BorderStyle = BorderStyle.None
        End With
        With Label_Skip
            .Top = Label_Run_Current.Top
            .Left = 5
        End With
        With Label_stop
            .Top = Panel_AC_Run.ClientRectangle.Height - 20
            .Left = 5
        End With
        ' The width subtracts six and a half times the left offset. For example, a Label_Skip
        ' width of 58 gives Left 60 and removes 390, so a 600 pixel panel gets a 210 pixel bar.
        With ProgressBar1
            .Top = Panel_AC_Run.ClientRectangle.Height - 20
            .Left = Label_Skip.Width + 2
            .Width = Panel_AC_Run.ClientRectangle.Width - (.Left * 6.5)
            .Height = 15
        End With
        With Shutdown_CheckBox
            .Top = Panel_AC_Run.ClientRectangle.Height - 20
            ' The checkbox is placed from the bar's width plus 40, not from the bar's right edge,
            ' so it moves with the bar's width only.
            .Left = ProgressBar1.Width + 40
        End With


        ' Must run after Label_Run_Current and ProgressBar1 are placed, because it fills the gap
        ' between the bottom of the first and the top of the second, less 5 pixels.
        With Label_Running_Update
            .AutoSize = False

            .Top = Label_Run_Current.Top + Label_Run_Current.Height
            .Left = Label_Skip.Width + 2
            .Width = Panel_AC_Run.ClientRectangle.Width - (.Left * 2)
            .Height = ProgressBar1.Top - .Top - 5
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
        End With
    End Sub

    Private Sub Panel_AC_Finished_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel_AC_Finished.Resize
        ' Button height comes from the whole form's client height, while button width comes from
        ' this panel. For example, a form height of 450 gives 50, so the visual height is 40 and
        ' both offsets are 5. A panel width of 700 gives a width limit of 100.
        Dim practical_btn_Height As Double = Me.ClientRectangle.Height / 9
        Dim practical_btn_Width As Double = Panel_AC_Finished.ClientRectangle.Width / 7
        Dim pb_visual_height As Double = (practical_btn_Height / 1.25)
        Dim pb_offset_Y As Double = (practical_btn_Height - pb_visual_height) / 2
        Dim pb_offset_X As Double = pb_offset_Y
        ' The okay image's width-to-height ratio is kept so both buttons scale without distortion,
        ' for example 120 by 60 gives a ratio of 2.
        Dim pb_img_height As Double = My.Resources.okay.Height
        Dim pb_img_width As Double = My.Resources.okay.Width
        Dim pb_img_ra As Double = (pb_img_width / pb_img_height)

        ' Steps one pixel at a time until the width first reaches the limit. Shrinking stops at
        ' the first value not above it, and growing stops at the first value not below it, so a
        ' fractional limit can be overshot by under a pixel. Tracing 120 against 100 ends at 100.
        If pb_img_width > practical_btn_Width Then
            While pb_img_width > practical_btn_Width
                pb_img_width -= 1
            End While
        Else
            While pb_img_width < practical_btn_Width
                pb_img_width += 1
            End While
        End If

        ' From the example, a width of 100 with ratio 2 gives height 50. That is above the visual
        ' height of 40, so the height steps down to 40 and the width is recomputed from the ratio
        ' to 80.
        pb_img_height = pb_img_width / pb_img_ra

        If pb_img_height > pb_visual_height Then
            While pb_img_height > pb_visual_height
                pb_img_height -= 1
            End While
            pb_img_width = pb_img_height * pb_img_ra
        End If

        ' pb_btn1 sits at the bottom-right corner, inset by the offsets. With the example numbers,
        ' a 700 pixel panel puts its Left at 700 - 80 - 5 = 615.
        With pb_btn1
            .Height = pb_img_height
            .Top = Panel_AC_Finished.ClientRectangle.Height - pb_img_height - pb_offset_Y
            .Left = Panel_AC_Finished.ClientRectangle.Width - pb_img_width - pb_offset_X
            .Width = pb_img_width
        End With
        ' pb_btn2 sits one offset to the left of pb_btn1, so in the example Left = 615 - 5 - 80 =
        ' 530.
        With pb_btn2
            .Height = pb_img_height
            .Top = pb_btn1.Top
            .Left = pb_btn1.Left - pb_offset_X - pb_img_width
            .Width = pb_img_width
        End With
        With Lbl_check_OnOff
            .AutoSize = False
            .AutoEllipsis = True
            .Top = pb_btn2.Top
            .Left = pb_offset_X
            ' This reduces to pb_btn2.Left minus two offsets, so in the example the width is 520.
            ' The label then runs from x 5 to 525, leaving one offset before pb_btn2.
            .Width = Panel_AC_Finished.ClientRectangle.Width - (Panel_AC_Finished.ClientRectangle.Width - pb_btn2.Left) - (pb_offset_X * 2)
            .Height = pb_btn2.Height
            .BorderStyle = BorderStyle.FixedSingle
        End With
        With Label_RunFinished
            .AutoSize = False
            .Top = 5
            .Left = 5
            .Width = Panel_AC_Finished.ClientRectangle.Width - (.Left * 2)
            ' The label fills the space above the buttons with a 5 pixel margin on every side.
            ' TextBox_RunFinished is then given exactly the same bounds so the two overlay each
            ' other.
            .Height = pb_btn1.Top - (.Top * 2)
            .BorderStyle = BorderStyle.FixedSingle
            .Font = System.Drawing.SystemFonts.CaptionFont
        End With
        With TextBox_RunFinished
            .Top = Label_RunFinished.Top
            .Left = Label_RunFinished.Left
            .Width = Label_RunFinished.Width
            .Height = Label_RunFinished.Height
        End With

    End Sub

    ''' <summary>
    ''' All three view panels get identical bounds here, and the one that is Visible is the view the
    ''' user sees. Each panel's own Resize handler then lays out its children.
    ''' </summary>
    Private Sub Panel_Main_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel_Main.Resize
        With Panel_Start
            .Top = 0
            .Left = 0
            .Width = Panel_Main.ClientRectangle.Width
            .Height = Panel_Main.ClientRectangle.Height
        End With
        With Panel_AC_Run
            .Top = 0
            .Left = 0
            .Width = Panel_Main.ClientRectangle.Width
            .Height = Panel_Main.ClientRectangle.Height
        End With
        With Panel_AC_Finished
            .Top = 0
            .Left = 0
            .Width = Panel_Main.ClientRectangle.Width
            .Height = Panel_Main.ClientRectangle.Height
        End With
    End Sub

    Private Sub Panel_Start_left_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel_Start_left.Resize
        Dim i As Integer
        Dim left_start As Integer
        ' Starts at the panel width so that any child's Left is smaller, and the first loop leaves
        ' it at the smallest child Left. With no children it keeps this value and both loops do
        ' nothing.
        left_start = Panel_Start_left.Width
        ' Scrolling is off while children are resized and is turned back on after ResumeLayout, so
        ' scrollbars are worked out once from the final sizes.
        Panel_Start_left.AutoScroll = False
        Panel_Start_left.SuspendLayout()
        For i = 0 To Panel_Start_left.Controls.Count - 1
            With Panel_Start_left.Controls.Item(i)
                ' This width is replaced in the second pass; this loop's lasting result is
                ' left_start.
                .Width = (Panel_Start_left.ClientRectangle.Width) / 2 - (.Left * 2)
                If .Left < left_start Then left_start = .Left
            End With
        Next

        For i = 0 To Panel_Start_left.Controls.Count - 1
            With Panel_Start_left.Controls.Item(i)
                ' Each child's right edge ends left_start plus 2 pixels from the client's right
                ' edge. For example, with a client width of 300 and children at Left 10 and 20,
                ' the widths become 278 and 268 and both end at x 288.
                .Width = Panel_Start_left.ClientRectangle.Width - 2 - .Left - left_start
                ' TextBoxes also stretch down, keeping a bottom margin equal to their Top.
                If TypeOf Panel_Start_left.Controls.Item(i) Is TextBox Then .Height = Panel_Start_left.ClientRectangle.Height - (.Top * 2)
                If TypeOf Panel_Start_left.Controls.Item(i) Is Label Then
                    With CType(Panel_Start_left.Controls.Item(i), Label)
                        ' build_graphic_bmps runs for every label before the bitmap is assigned,
                        ' so acdb_graphic_bmp_normal is built for the current size. A label named
                        ' "spacer" gets no image.
                        build_graphic_bmps()
                        If .Name = "spacer" Then
                            .Image = Nothing
                        Else
                            .Image = acdb_graphic_bmp_normal
                        End If
                    End With
                End If
            End With
        Next
        Panel_Start_left.ResumeLayout()
        Panel_Start_left.AutoScroll = True
    End Sub
    Private Sub Panel_Start_Right_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel_Start_Right.Resize
        Dim i As Integer
        Dim left_start As Integer
        left_start = Panel_Start_Right.Width
        Panel_Start_Right.AutoScroll = False
        Panel_Start_Right.SuspendLayout()
        For i = 0 To Panel_Start_Right.Controls.Count - 1
            With Panel_Start_Right.Controls.Item(i)
                .Width = Panel_Start_Right.ClientRectangle.Width / 2 - (.Left * 2)
                If .Left < left_start Then left_start = .Left
            End With
        Next
        For i = 0 To Panel_Start_Right.Controls.Count - 1
            With Panel_Start_Right.Controls.Item(i)
                ' Same two-pass sizing as the left panel but without the 2 pixel allowance, so
                ' each child's right margin equals the smallest Left.
                .Width = Panel_Start_Right.ClientRectangle.Width - .Left - left_start
                ' Only these named children stretch to the full height with a bottom margin equal
                ' to their Top. CurrentSelection is also rebuilt through build_currently_selected
                ' after resizing.
                If Panel_Start_Right.Controls.Item(i).Name = "CurrentSelection" Then
                    .Height = Panel_Start_Right.ClientRectangle.Height - (.Top * 2)
                    .Width = Panel_Start_Right.ClientRectangle.Width - .Left - left_start
                    build_currently_selected()
                End If
                If Panel_Start_Right.Controls.Item(i).Name = "NewItemsLabel" Then
                    .Height = Panel_Start_Right.ClientRectangle.Height - (.Top * 2)
                End If

                If Panel_Start_Right.Controls.Item(i).Name = "userown_locations" Then
                    .Height = Panel_Start_Right.ClientRectangle.Height - (.Top * 2)
                End If

                If Panel_Start_Right.Controls.Item(i).Name = "HelpPanel" Then
                    .Height = Panel_Start_Right.ClientRectangle.Height - (.Top * 2)
                End If
            End With
        Next
        Panel_Start_Right.ResumeLayout()
        Panel_Start_Right.AutoScroll = True
    End Sub

    ''' <summary>
    ''' The button has two states held in its Tag. "settings" opens the settings menu and switches
    ''' the Tag to "goback", and "goback" rebuilds the start view and switches the Tag back. Both
    ''' start panels are cleared first, and DoEvents lets the screen repaint between steps.
    ''' </summary>
    Private Sub PictureBox_Settings_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Settings.MouseDown
        Me.Cursor = Cursors.WaitCursor

        build_topbanner()
        With Panel_Start
            .Top = 0
            .Left = 0
            .Width = Panel_Main.ClientRectangle.Width
            .Height = Panel_Main.ClientRectangle.Height
            .Visible = True
        End With
        Application.DoEvents()
        Form1_Panel_Start_left_Controls_Clear()
        Form1_Panel_Start_Right_Controls_Clear()
        Application.DoEvents()

        ' Tag is read late-bound through sender. With any Tag other than the two known ones, the
        ' panels are left cleared and nothing is rebuilt.
        If sender.tag = "settings" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.settingsclick
                .Refresh()
            End With
            settings_build_main_menu()
            With PictureBox_Settings
                .BackgroundImage = My.Resources.goback
                .Tag = "goback"
                .Refresh()
            End With
        ElseIf sender.tag = "goback" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.gobackclick
                .Refresh()
            End With
            build_option_buttons()
            build_currently_selected()
            With PictureBox_Settings
                .BackgroundImage = My.Resources.settingsnormal
                .Tag = "settings"
                .Refresh()
            End With
        End If
        ' InStr with CompareMethod.Text matches without regard to case. Label_infoB is only
        ' re-enabled here when its text contains that phrase.
        If InStr(Label_infoB.Text, "Click To View", CompareMethod.Text) <> 0 Then Label_infoB.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox_Settings_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Settings.MouseLeave
        ' Restores the normal image for whichever state the Tag holds, so the image matches the
        ' next click's action.
        If sender.tag = "settings" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.settingsnormal
                .Refresh()
            End With
        ElseIf sender.tag = "goback" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.goback
                .Refresh()
            End With
        End If
    End Sub

    Private Sub PictureBox_Settings_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Settings.MouseMove
        ' Fires on every mouse move and repaints the hover image for the current state each time.
        If sender.tag = "settings" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.settingshover
                .Refresh()
            End With
        ElseIf sender.tag = "goback" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.gobackhover
                .Refresh()
            End With
        End If
    End Sub

    Private Sub PictureBox_Settings_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Settings.MouseUp
        If sender.tag = "settings" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.settingsnormal
                .Refresh()
            End With
        ElseIf sender.tag = "goback" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.goback
                .Refresh()
            End With
        End If
    End Sub

    Private Sub PictureBox_Analyse_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Analyse.MouseDown
        Dim i As Integer
        Dim check_unselected_areas As String
        ' When the value name is absent the default "Checked" is returned, so unselected areas are
        ' included. If the key itself is missing the result is Nothing, which does not equal
        ' "Checked", so they are left out.
        check_unselected_areas = My.Computer.Registry.GetValue(acdb_registry_path, "Check Unselected Areas", "Checked")
        CLB_for_cleaning.Items.Clear()
        ' Checked menu items are always copied and checked in CLB_for_cleaning. Unchecked items
        ' are copied unchecked only when the setting is "Checked", which keeps the two lists in
        ' the same relative order.
        For i = 0 To CLB_MenuItems.Items.Count - 1
            If CLB_MenuItems.GetItemChecked(i) = False Then
                If check_unselected_areas = "Checked" Then CLB_for_cleaning.Items.Add(CLB_MenuItems.Items.Item(i))
            Else
                CLB_for_cleaning.Items.Add(CLB_MenuItems.Items.Item(i))
                If CLB_MenuItems.GetItemChecked(i) = True Then CLB_for_cleaning.SetItemChecked(CLB_for_cleaning.Items.Count - 1, True)
            End If
        Next
        With PictureBox_Analyse
            .BackgroundImage = My.Resources.fullanalyzeclick
            .Refresh()
        End With
        run_analyse()
    End Sub
    ''' <summary>
    ''' CA_TrueIsClean False makes analyse() run without removing what it finds, unlike run_clean.
    ''' CanIbeClosed stays False until the results page is built. CLB_for_cleaning must already hold
    ''' the areas to scan.
    ''' </summary>
    Public Sub run_analyse()
        CanIbeClosed = False
        CA_TrueIsClean = False
        Panel_Start.Visible = False
        Label_Running_Update.Text = ""
        ProgressBar1.Value = 0
        Application.DoEvents()
        With Panel_AC_Run
            .Top = 0
            .Left = 0
            .Width = Panel_Main.ClientRectangle.Width
            .Height = Panel_Main.ClientRectangle.Height
            .Visible = True
        End With
        ' The toolbar and info label stay disabled after the run; pb_btn1_Click re-enables them.
        Panel_Controls.Enabled = False
        Label_infoB.Enabled = False
        analyse()
        build_results_page()
        CanIbeClosed = True
    End Sub

    Private Sub PictureBox_Analyse_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Analyse.MouseLeave
        With PictureBox_Analyse
            .BackgroundImage = My.Resources.fullanalyze
            .Refresh()
        End With
    End Sub

    Private Sub PictureBox_Analyse_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Analyse.MouseMove
        With PictureBox_Analyse
            .BackgroundImage = My.Resources.fullanalyzehover
            .Refresh()
        End With
    End Sub

    Private Sub PictureBox_Analyse_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Analyse.MouseUp
        With PictureBox_Analyse
            .BackgroundImage = My.Resources.fullanalyze
            .Refresh()
        End With
    End Sub

    Private Sub PictureBox_Clean_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Clean.MouseDown
        Dim i As Integer
        Dim check_unselected_areas As String
        check_unselected_areas = My.Computer.Registry.GetValue(acdb_registry_path, "Check Unselected Areas", "Checked")
        CLB_for_cleaning.Items.Clear()
        For i = 0 To CLB_MenuItems.Items.Count - 1
            If CLB_MenuItems.GetItemChecked(i) = False Then
                If check_unselected_areas = "Checked" Then CLB_for_cleaning.Items.Add(CLB_MenuItems.Items.Item(i))
            Else
                CLB_for_cleaning.Items.Add(CLB_MenuItems.Items.Item(i))
                If CLB_MenuItems.GetItemChecked(i) = True Then CLB_for_cleaning.SetItemChecked(CLB_for_cleaning.Items.Count - 1, True)
            End If
        Next
        With PictureBox_Clean
            .BackgroundImage = My.Resources.fullcleanclick
            .Refresh()
        End With
        run_clean()
    End Sub

    Public Sub run_clean()
        Dim answer As Object = Nothing
        answer = My.Computer.Registry.GetValue(acdb_registry_path, "Show Warning About Open Web Browsers", Nothing)
        ' The warning check runs when the setting is "Checked" or has no value. Cancelling either
        ' prompt exits before any run state changes.
        If answer = "Checked" Or answer = Nothing Then
            Dim bad_list_found As Boolean = False
            Dim bad_list As String = "web browsers"
            Dim i As Integer
            Dim mymsg As Object
            Try
                ' A checked item whose text starts with "web browsers", in any case, sets
                ' bad_list_found; the first 12 characters are compared after UCase.
                For i = 0 To CLB_for_cleaning.Items.Count - 1
                    If CLB_for_cleaning.GetItemCheckState(i) = CheckState.Checked Then
                        If UCase(Mid(CLB_for_cleaning.Items.Item(i), 1, Len(bad_list))) = UCase(bad_list) Then bad_list_found = True
                    End If
                Next
            Catch ex As Exception
                mymsg = MsgBox("All Open Web Browsers Are Required To Be Closed Before Cleaning." & vbCrLf & _
                "This Is To Allow The Cleaning Of Their Files." & vbCrLf & _
                "You May Still Proceed Without Closing Any Open Web Browsers But Their Files May Not Be Cleaned." & vbCrLf & vbCrLf & _
                "This Warning Can Be Switched Off In Settings", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical)
                If mymsg = MsgBoxResult.Cancel Then Exit Sub
                GoTo ably
            End Try
            If bad_list_found = True Then
                mymsg = MsgBox("All Open Web Browsers Are Required To Be Closed Before Cleaning." & vbCrLf & _
                "This Is To Allow The Cleaning Of Their Files." & vbCrLf & _
                "You May Still Proceed Without Closing Any Open Web Browsers But Their Files May Not Be Cleaned." & vbCrLf & vbCrLf & _
                "This Warning Can Be Switched Off In Settings", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical)
                If mymsg = MsgBoxResult.Cancel Then Exit Sub
            End If
        End If
ably:
        CanIbeClosed = False
        ' Tells analyse() to remove what it finds, unlike run_analyse, which sets it False.
        CA_TrueIsClean = True 'set the variable to true so that the scan will remove the found items
        Panel_Start.Visible = False
        Label_Running_Update.Text = ""
        Label_Run_Current.Text = ""
        ProgressBar1.Value = 0
        Application.DoEvents()
        With Panel_AC_Run
            .Top = 0
            .Left = 0
            .Width = Panel_Main.ClientRectangle.Width
            .Height = Panel_Main.ClientRectangle.Height
            .Visible = True
        End With
        Panel_Controls.Enabled = False
        Label_infoB.Enabled = False

        ' Every file already in my_vault is deleted, and a file that cannot be deleted is skipped
        ' silently. If the folder does not exist it is created, so it exists before analyse()
        ' runs.
        If My.Computer.FileSystem.DirectoryExists(my_vault) = True Then 'On The fly empty function
            Dim vault_files As Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(my_vault)
            Dim i As Integer
            For i = 0 To vault_files.Count - 1
                Try
                    My.Computer.FileSystem.DeleteFile(vault_files.Item(i))
                Catch ex As Exception
                End Try
            Next

        Else
            My.Computer.FileSystem.CreateDirectory(my_vault)
        End If
        ' Reset to zero before the scan starts.
        my_vault_name = 0.0

        analyse()

        build_results_page()

        ' Failures while refreshing the recycle bin icon are ignored, so CanIbeClosed is still set
        ' back to True afterwards.
        Try
            SHUpdateRecycleBinIcon()
        Catch ex As Exception
        End Try

        CanIbeClosed = True

    End Sub
    Private Sub PictureBox_Clean_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Clean.MouseLeave
        With PictureBox_Clean
            .BackgroundImage = My.Resources.fullcleannormal
            .Refresh()
        End With
    End Sub

    Private Sub PictureBox_Clean_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Clean.MouseMove
        With PictureBox_Clean
            .BackgroundImage = My.Resources.fullcleanhover
            .Refresh()
        End With
    End Sub

    Private Sub PictureBox_Clean_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Clean.MouseUp
        With PictureBox_Clean
            .BackgroundImage = My.Resources.fullcleannormal
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Returns from the finished page to the start view. The settings button is forced back to its
    ''' "settings" state so the next click opens the menu, and the toolbar disabled by the run is
    ''' re-enabled.
    ''' </summary>
    Private Sub pb_btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_btn1.Click

        Me.Cursor = Cursors.WaitCursor

        Panel_AC_Finished.Visible = False
        PictureBox_Settings.BackgroundImage = My.Resources.settingsnormal
        PictureBox_Settings.Tag = "settings"
        Form1_Panel_Start_left_Controls_Clear()
        Form1_Panel_Start_Right_Controls_Clear()
        Application.DoEvents()
        build_currently_selected()
        build_option_buttons()
        Application.DoEvents()
        With Panel_Start
            .Top = 0
            .Left = 0
            .Width = Panel_Main.ClientRectangle.Width
            .Height = Panel_Main.ClientRectangle.Height
            .Visible = True
        End With
        Panel_Controls.Enabled = True
        Label_infoB.Enabled = True
        pb_btn1.BackgroundImage = My.Resources.okayclick
        ' Messages are logged before the found-item lists are cleared.
        run_finished_add_message()
        LB_FoundFiles_Selected.Items.Clear()
        LB_FoundFiles_NonSelected.Items.Clear()
        LB_FoundRegistry_Selected.Items.Clear()
        LB_FoundRegistry_NonSelected.Items.Clear()
        Me.Cursor = Cursors.Default
        Panel_Controls.Visible = True
    End Sub
    ''' <summary>
    ''' Appends each non-empty entry of run_finished_infomsg to acdb_infomessages as "5&gt;" &amp;
    ''' message &amp; "&lt;" &amp; date, last entry first.
    ''' </summary>
    Private Sub run_finished_add_message()
        Dim i As Integer
        Dim fn As Integer
        Dim date_part As String
        Dim todays_date As String
        ' Day and month are zero-padded to two digits, so day 5 of month 3 gives "05-03-" followed
        ' by the four-digit year.
        date_part = Now.Day
        If Len(date_part) = 1 Then date_part = "0" & date_part
        todays_date = date_part
        date_part = Now.Month
        If Len(date_part) = 1 Then date_part = "0" & date_part
        todays_date = todays_date & "-" & date_part
        date_part = Now.Year
        todays_date = todays_date & "-" & date_part

        fn = FreeFile()
        ' Opened in Append mode, so earlier lines stay and each run adds to the end.
        FileOpen(fn, acdb_infomessages, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
        For i = run_finished_infomsg.Count - 1 To 0 Step -1
            Try
                ' Each entry has its own Try, so a failing entry is skipped and the rest are still
                ' written before FileClose.
                If run_finished_infomsg(i) <> "" Then PrintLine(fn, "5>" & run_finished_infomsg(i) & "<" & todays_date)
            Catch ex As Exception
            End Try
        Next
        FileClose(fn)
    End Sub

End Class
