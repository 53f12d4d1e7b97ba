' Holds the shared state and the screen-building routines for the main window of an analyse/clean
' tool. Public fields carry file paths under the per-user application data folder, colours,
' bitmaps, a font and flags that other forms read and write, and rebuild_file_paths must run
' before any of those paths is used. The builder routines empty Form1's left and right panels and
' refill them with button labels, settings rows and checkboxes derived from "Category>Sub>Item>"
' strings in Form1.CLB_MenuItems, whose check states the checkbox handlers write back into.
' Settings are stored as registry strings under acdb_registry_path, and check_for_update reads
' them to decide whether to look for updates. Status messages pass through BGW.tmp as "code>text"
' lines: BGW_show_msg displays them, and save_BGW_tempfile archives them with a date stamp and
' deletes the file.
Imports System.IO

Module Module1
    ''' <summary>
    ''' Holds the temp-file line currently being shown by BGW_show_msg; once the "code&gt;" prefix
    ''' has been stripped, it holds only the message text.
    ''' </summary>
    Public BGW_infomsg As String
    Public BGW_infomsg_poscnt As Integer
    Public BGW_infomsg_msgcnt As Integer
    ''' <summary>
    ''' Set by check_for_update when the stored database-update frequency says a check is due today.
    ''' </summary>
    Public chk_DBnow As Boolean
    ''' <summary>
    ''' Set by check_for_update when the stored program-update frequency says a check is due today.
    ''' </summary>
    Public chk_PGnow As Boolean
    Public BGW_ReRun As Boolean
    ''' <summary>
    ''' When True, BGW_show_msg leaves its wait loops and stops reading further messages from the
    ''' temp file.
    ''' </summary>
    Public BGW_cancelRun As Boolean
    Public BGW_lastAppChecked As String
    Public BGW_CurrentAppChecked As String
    Public BGW_Running As Boolean
    ''' <summary>
    ''' When True, BGW_show_msg skips messages with code 1 or 2 instead of displaying them.
    ''' </summary>
    Public updatemsg_shown As Boolean
    Public BGW_myc_stoprun As Boolean
    Public BGW_myc_updating As Boolean
    '
    'Vault 
    Public my_vault_name As Double
    Public my_vault_areaname As String
    '
    Public CanIbeClosed As Boolean = True
    '
    'Background Image
    Public ShowBackgroundImage As Boolean = True
    '
    'Graphics_Global Variables
    Public acdb_DatabaseVersion As String
    ''' <summary>
    ''' build_option_buttons adds the extra tools button at the top of the left panel only when this
    ''' equals 2.
    ''' </summary>
    Public ac3_pro_version As Integer = 0
    ''' <summary>
    ''' Built by build_graphic_background_logo_bmps at the size of Form1.Panel_Main, so it has to be
    ''' rebuilt whenever the panel size changes.
    ''' </summary>
    Public acdb_graphic_bmp_background_logo As Bitmap
    ''' <summary>
    ''' The normal, hover and selected button bitmaps are loaded from resources by
    ''' build_graphic_bmps; the menu mouse handlers assign them to Label.Image and fall back to the
    ''' matching back colours if that assignment throws.
    ''' </summary>
    Public acdb_graphic_bmp_normal As Bitmap
    Public acdb_graphic_bmp_hover As Bitmap
    Public acdb_graphic_bmp_selected As Bitmap
    ''' <summary>
    ''' Drawn at run time by build_graphic_bmps rather than loaded from resources; it is left
    ''' Nothing if drawing fails.
    ''' </summary>
    Public acdb_graphic_bmp_clean As Bitmap
    Public acdb_graphic_bmp_analyse As Bitmap
    Public acdb_graphic_bmp_settings As Bitmap
    '
    Public acdb_updateChecker As Boolean
    '
    Public ac3_pro_version_days As Integer
    '
    Public CA_TrueIsClean As Boolean
    '
    '==============================================================
    '
    Public Sub rebuild_file_paths()
        ' The field initialisers at the bottom of the module ran with the unadjusted
        ' acappdatapath, so every derived path is recomputed here after the path is trimmed.
        Dim mycnt As Integer
        If InStr(acappdatapath, Application.ProductVersion, CompareMethod.Text) <> 0 Then
            For mycnt = Len(acappdatapath) To 1 Step -1
                If Mid(acappdatapath, mycnt, 1) = "\" Then
                    acappdatapath = Mid(acappdatapath, 1, mycnt - 1)
                    Exit For
                End If
            Next mycnt
        End If
        ' These assignments must stay in step with the field initialisers at the end of the
        ' module. The dbs, vault and logs subfolders are only named here and are not created.
        UpdateDatabaseSaveLocation = acappdatapath & "\dbs\"
        BGW_tempfile = acappdatapath & "\BGW.tmp"
        BGW_savedatafile = acappdatapath & "\BGWdatafile.dat"
        my_vault = acappdatapath & "\vault"
        my_vault_datafile = my_vault & "\vaultdata.txt"
        acdb_cleanerDB = acappdatapath & "\ACDB.clr"
        acdb_tempfile = acappdatapath & "\ACDB.tmp"
        acdb_database = acappdatapath & "\ACDB.cdb"
        acdb_database_bak = acappdatapath & "\ACDB.bak"
        acdb_userown = acappdatapath & "\ACDB.uos"
        acdb_installed = acappdatapath & "\ACDB.ipi"
        acdb_menuitems = acappdatapath & "\menuitems.dat"
        acdb_menuitems_bak = acappdatapath & "\menuitems.bak"
        acdb_menuitems_new = acappdatapath & "\menuitems_new.dat"
        acdb_menuitems_new_help = acappdatapath & "\menuitems_newH.dat"
        acdb_scriptfile = acappdatapath & "\scriptfile.bat"
        acdb_scriptfile_log = acappdatapath & "\scriptfile.log"
        acdb_errorfile_log = acappdatapath & "\" & Application.ProductName & "_.log"
        acdb_infomessages = acappdatapath & "\info_messages.txt"
        acdb_FilesSelected = acappdatapath & "\logs\FS.dat"
        acdb_FilesNonSelected = acappdatapath & "\logs\FNS.dat"
        acdb_RegSelected = acappdatapath & "\logs\RS.dat"
        acdb_RegNonSelected = acappdatapath & "\logs\RNS.dat"
        acdb_SaveLogLocation = acappdatapath & "\logs\"
        acdb_restorePoint_scriptfile = acappdatapath & "\ac3 RestorePoint.vbs"
    End Sub
    '
    '
    Public Sub update_msg(ByRef msg As String)
        ' Slides the splash label up from just below the client area, 2 pixels per step with a 20
        ' ms pause, until its bottom sits 5 pixels above the bottom edge. For example, with a
        ' client height of 300 and a label height of 40, Top goes 300, 298 … 254 and stops once it
        ' is no longer above 255: 23 steps, about 460 ms.
        Dim mystopwatch As New Stopwatch
        With SplashScreen1.Label1
            ' AutoSize is set before the loop so that Height already reflects the new text when
            ' the stop position is calculated.
            .AutoSize = True
            .Top = SplashScreen1.ClientRectangle.Height
            .Left = 2
            .Text = msg
            .SendToBack()
        End With
        Do While SplashScreen1.Label1.Top > SplashScreen1.ClientRectangle.Height - SplashScreen1.Label1.Height - 5
            SplashScreen1.Label1.Top = SplashScreen1.Label1.Top - 2
            SplashScreen1.Refresh()
            With mystopwatch
                .Reset()
                .Start()
            End With
            ' A busy wait that pumps messages, so the splash screen repaints and stays responsive
            ' while the label moves; the stopwatch is reset for every step.
            Do While mystopwatch.ElapsedMilliseconds < 20
                System.Windows.Forms.Application.DoEvents()
            Loop
            mystopwatch.Stop()
        Loop
    End Sub
    '
    '
    Public Sub Form1_Panel_Start_Right_Controls_Clear()
        ' Controls are walked from the last index down, because disposing a control removes it
        ' from the collection and shifts the later indexes; a forward walk would skip every other
        ' control.
        Form1.Panel_Start_Right.SuspendLayout()
        Dim mycnt As Integer
        For mycnt = Form1.Panel_Start_Right.Controls.Count - 1 To 0 Step -1
            ' Before the info panel is disposed, any pending BGW.tmp messages are archived into
            ' the info messages file; failures are ignored so the clearing still happens.
            If Form1.Panel_Start_Right.Controls(mycnt).Name = "InfoPanel" Then
                Try
                    If My.Computer.FileSystem.FileExists(BGW_tempfile) Then
                        Call save_BGW_tempfile()
                    End If
                Catch ex As Exception

                End Try
            End If
            Try
                ' A control that throws while disposing is skipped, so the remaining controls are
                ' still removed.
                Form1.Panel_Start_Right.Controls(mycnt).Dispose()
            Catch ex As Exception

            End Try
        Next mycnt
        ' ResumeLayout followed by DoEvents lets the emptied panel repaint before the caller adds
        ' new controls.
        Form1.Panel_Start_Right.ResumeLayout()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    '
    '
    Public Sub Form1_Panel_Start_left_Controls_Clear()
        ' Same backward disposal walk as the right-panel clear, with no message archiving.
        Form1.Panel_Start_left.SuspendLayout()
        Dim mycnt As Integer
        For mycnt = Form1.Panel_Start_left.Controls.Count - 1 To 0 Step -1
            Try
                Form1.Panel_Start_left.Controls(mycnt).Dispose()
            Catch ex As Exception

            End Try
        Next mycnt
        Form1.Panel_Start_left.ResumeLayout()
        System.Windows.Forms.Application.DoEvents()
    End Sub

#Region "settings build main menu"
    ''' <summary>
    ''' Rebuilds the settings screen: seven button labels are stacked on the left and a bordered
    ''' description label fills the right. Each button takes acdb_settings_buttons_height plus an
    ''' 8-pixel gap. With a font height of 20 (button height 60), the tops are 8, 76, 144 and so on.
    ''' Both panels are cleared first, so calling this again never duplicates controls.
    ''' </summary>
    Public Sub settings_build_main_menu()
        Dim myintTop As Double = 8
        Dim myintLeft As Double = 8
        Dim mydisc As New Label
        Dim mymsg_welcome As String = "Welcome To The Settings Page." & vbNewLine & vbNewLine & "Action Of Buttons."
        Dim mymsg_settings As String = "Settings>              Adjust Program Settings"
        Dim mymsg_licence As String = "Licence>              View Licence - Upgrade to PRO"
        Dim mymsg_help As String = "Help>                    Open Help Page"
        Dim mymsg_userown As String = "User Own Items>  Add / Remove / Set User Own Specified Locations"
        Dim mymsg_messages As String = "Messages>           Analyse / Clean History-Items Added-Updates"
        Dim mymsg_programs As String = "Programs>             Check Databases For Installed Programs."
        Dim mymsg_logfiles As String = "Log Files>              View Previous Saved Log Files."
        Dim mymsg_morehelp As String = "More Help Can Be Found In The Help Pages"
        Call Form1_Panel_Start_left_Controls_Clear()
        Call Form1_Panel_Start_Right_Controls_Clear()
        Dim mytitle As Label
        ' Tooltips from the previous screen are removed and balloon style is turned on before the
        ' new buttons are added.
        With Form1.ToolTip1
            .RemoveAll()
            .IsBalloon = True
        End With
        '
        add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - myintLeft * 2, acdb_settings_buttons_height, UCase("Settings>"), "Adjust Program Settings.>", False, False, False, True)
        ' The button titles are passed upper-cased, which matches the UCase("settings>")
        ' comparison in menuitem_click that sends the first button to general_settings and the
        ' others to settings_build_sub_menu.
        myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        '
        add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - myintLeft * 2, acdb_settings_buttons_height, UCase("Licence>"), "View Licence - Upgrade to atomiccleaner3 PRO.>", False, False, False, True)
        myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        '
        add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - myintLeft * 2, acdb_settings_buttons_height, UCase("Help>"), "Open Help Pages.>", False, False, False, True)
        myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        '
        add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - myintLeft * 2, acdb_settings_buttons_height, UCase("User Own Items>"), "Add / Remove User Own Specified Locations / Files To Clean.>", False, False, False, True)
        myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        '
        add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - myintLeft * 2, acdb_settings_buttons_height, UCase("Messages>"), "View Messages.>", False, False, False, True)
        myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        '
        add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - myintLeft * 2, acdb_settings_buttons_height, UCase("Programs>"), "Check Databases For Installed Programs.>", False, False, False, True)
        myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        '
        add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - myintLeft * 2, acdb_settings_buttons_height, UCase("log files>"), "View Previous Saved Log Files.>", False, False, False, True)
        myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        '
        'add spacer
        mytitle = New Label
        ' A 1-pixel transparent label is placed at the running top, just below the last button and
        ' its gap, so the panel's content ends there.
        With mytitle
            .Name = "spacer"
            .AutoSize = False
            .Top = myintTop
            .Left = 8
            .Height = 1
            .ForeColor = Color.Transparent
            .BackColor = Color.Transparent
            .Text = ""
            .Width = Form1.Panel_Start_left.ClientRectangle.Width - (.Left * 2)
            .Visible = True
            .BorderStyle = BorderStyle.None
        End With
        Form1.Panel_Start_left.Controls.Add(mytitle)
        mytitle.Image = Nothing
        '
        'description of the buttons
        With mydisc
            .Name = "tbDisc"
            .Text = mymsg_welcome & vbNewLine & vbNewLine & mymsg_settings & vbNewLine & mymsg_licence & vbNewLine & mymsg_help & vbNewLine & mymsg_userown & vbNewLine & mymsg_messages & vbNewLine & mymsg_programs & vbNewLine & mymsg_logfiles & vbNewLine & vbNewLine & mymsg_morehelp
            .Visible = True
            .Top = 8
            .Left = 2
            ' Sized to fill the right panel with a 2-pixel margin on the left, right and bottom,
            ' below an 8-pixel top offset.
            .Width = Form1.Panel_Start_Right.ClientRectangle.Width - (.Left * 2)
            .Height = Form1.Panel_Start_Right.ClientRectangle.Height - .Top - 2
            .BorderStyle = BorderStyle.FixedSingle
        End With
        Form1.Panel_Start_Right.Controls.Add(mydisc)
    End Sub
#End Region
    '
    'Mouse Move Date
    Public Sub menuitem_mousemove(ByVal sender As Object, ByVal e As EventArgs)
        ' Tag works as a selection flag maintained by menuitem_click: 0 means unselected, 1 means
        ' selected. Unselected labels show the hover look, while the selected label keeps its
        ' selected look. If image assignment throws, only colours are used.
        With CType(sender, Label)
            If .Tag = 0 Then
                Try
                    .Image = acdb_graphic_bmp_hover
                    .ForeColor = acdb_graphics_forecolor_hover
                Catch ex As Exception
                    .BackColor = acdb_graphics_backcolor_hover
                    .ForeColor = acdb_graphics_forecolor_hover
                End Try
            Else
                Try
                    .Image = acdb_graphic_bmp_selected
                    .ForeColor = acdb_graphics_forecolor_selected
                Catch ex As Exception
                    .BackColor = acdb_graphics_backcolor_selected
                    .ForeColor = acdb_graphics_forecolor_selected
                End Try
            End If
        End With
    End Sub
    '
    '
    Public Sub menuitem_mouseleave(ByVal sender As Object, ByVal e As EventArgs)
        ' Reverses the hover look on unselected labels; the selected label (Tag 1) is left showing
        ' the selected look.
        With CType(sender, Label)
            If .Tag = 0 Then
                Try
                    .Image = acdb_graphic_bmp_normal
                    .ForeColor = acdb_graphics_forecolor_normal
                Catch ex As Exception
                    .BackColor = acdb_graphics_backcolor_normal
                    .ForeColor = acdb_graphics_forecolor_normal
                End Try
            Else
                Try
                    .Image = acdb_graphic_bmp_selected
                    .ForeColor = acdb_graphics_forecolor_selected
                Catch ex As Exception
                    .BackColor = acdb_graphics_backcolor_selected
                    .ForeColor = acdb_graphics_forecolor_selected
                End Try
            End If
        End With
    End Sub

#Region "main menu item buildpage"
    ''' <summary>
    ''' Click handler shared by the left-panel button labels. It marks one label as selected,
    ''' restyles all the others, and rebuilds the right panel for the chosen entry.
    ''' </summary>
    Public Sub menuitem_click(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer
        ' Clicking the label that is already selected does nothing, so the right panel is not
        ' rebuilt needlessly.
        If sender.tag = 1 Then Exit Sub
        ' Every label in the left panel is reset. The clicked one gets Tag 1 and the default
        ' cursor, and the rest get Tag 0 and a hand cursor, so at most one label is selected at a
        ' time.
        For i = 0 To Form1.Panel_Start_left.Controls.Count - 1
            If TypeOf Form1.Panel_Start_left.Controls(i) Is Label Then
                Dim c As Label
                c = CType(Form1.Panel_Start_left.Controls(i), Label)
                With c
                    If c Is sender Then
                        .Tag = 1
                        .Cursor = Cursors.Default
                        Try
                            .Image = acdb_graphic_bmp_selected
                            .ForeColor = acdb_graphics_forecolor_selected
                        Catch ex As Exception
                            .BackColor = acdb_graphics_backcolor_selected
                            .ForeColor = acdb_graphics_forecolor_selected
                        End Try
                    Else
                        .Tag = 0
                        .Cursor = Cursors.Hand
                        Try
                            .Image = acdb_graphic_bmp_normal
                            .ForeColor = acdb_graphics_forecolor_normal
                        Catch ex As Exception
                            .BackColor = acdb_graphics_backcolor_normal
                            .ForeColor = acdb_graphics_forecolor_normal
                        End Try
                    End If
                End With
            End If
        Next i
        Call Form1_Panel_Start_Right_Controls_Clear()
        '
        If sender.Text = UCase("settings>") Then
            ' "SETTINGS>" opens the general settings page. Any other button text becomes the title
            ' that settings_build_sub_menu matches against the start of each menu item string.
            Call general_settings()
        Else
            Call settings_build_sub_menu(sender.text)
        End If

        Form1.Cursor = Cursors.Default


    End Sub
#End Region


#Region "general settings"
    ''' <summary>
    ''' Builds the general settings page as a column of rows through
    ''' add_main_panel_control_settings. Header rows are half height (25) and indented 8; detail
    ''' rows are full height (50) and indented 16. Each row's width is the panel width minus the
    ''' margin and indent, so a 500-pixel panel gives detail rows 476 pixels wide. myintTop advances
    ''' by the row height plus 2 after each row.
    ''' </summary>
    Public Sub general_settings()
        '/--Start Settings Page
        Dim myintTop As Double = 8
        Dim myintLeft As Double = 8
        Dim myintIndent As Double
        Dim myintHeight As Double = 50
        Dim myintWidth As Double
        Dim mylist(0) As String
        Call Form1_Panel_Start_Right_Controls_Clear()
        '
        ShowBackgroundImage = False
        ' The logo background is removed while a form page is shown; clearing ShowBackgroundImage
        ' also stops build_graphic_background_logo_bmps from applying it again.
        Form1.Panel_Main.BackgroundImage = Nothing
        '
        Form1.ToolTip2.RemoveAll()
        '
        '
        'Check For Updates
        ReDim mylist(0)
        mylist(0) = ""
        myintIndent = myintLeft
        myintWidth = myintHeight / 2
        ' Rows whose list holds only an empty string act as headers. Rows whose first entry names
        ' a setting pass True in the third flag, and the two frequency rows pass True in the fifth
        ' flag instead.
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_settings_label_backcolor, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "UPDATES>", "Program Updates ", False, False, False, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(0)
        mylist(0) = ""
        myintIndent = myintLeft * 2
        myintWidth = myintHeight / 2
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "DATABASE UPDATES>", "Set Frequency Of Database Updates ", False, False, False, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(4)
        ' The first entry matches the registry value name that check_for_update reads. The options
        ' after it are ordered to match how check_for_update reads the stored number: 0 daily, 1
        ' Wednesday, 2 first day of the month, anything else never.
        mylist(0) = "Check For DataBase Updates"
        mylist(1) = "Daily"
        mylist(2) = "Weekly on Wednesday"
        mylist(3) = "First Day Of Month"
        mylist(4) = "Never"
        myintIndent = myintLeft * 2
        myintWidth = myintHeight
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "DATABASE UPDATES>", "Set Frequency Of Database Updates ", False, False, False, False, True, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(0)
        mylist(0) = ""
        myintIndent = myintLeft * 2
        myintWidth = myintHeight / 2
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "PROGRAM UPDATES>", "Set Frequency Of Program Updates ", False, False, False, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(4)
        mylist(0) = "Check For Program Updates"
        mylist(1) = "Daily"
        mylist(2) = "Weekly on Wednesday"
        mylist(3) = "First Day Of Month"
        mylist(4) = "Never"
        myintIndent = myintLeft * 2
        myintWidth = myintHeight
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "PROGRAM UPDATES>", "Set Frequency Of Program Updates ", False, False, False, False, True, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(0)
        mylist(0) = "Auto Program Updates Only Available In PRO Version "
        myintIndent = myintLeft * 2
        myintWidth = myintHeight
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "AUTO PROGRAM UPDATES (PRO Version Only)>", "When Checked Download Program Updates Automatically Only Available In PRO Version ", False, False, True, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        'Check unselected areas
        ReDim mylist(0)
        mylist(0) = ""
        myintIndent = myintLeft
        myintWidth = myintHeight / 2
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_settings_label_backcolor, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "ANALYSE - CLEAN>", "Check Unselected Area's ", False, False, False, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(0)
        mylist(0) = "Check Unselected Areas"
        myintIndent = myintLeft * 2
        myintWidth = myintHeight
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "UNSELECTED AREA's>", "When Checked Unselected Area's Will Be Included In Analyse - Clean Operation ", False, False, True, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(0)
        mylist(0) = "SaveLog"
        myintIndent = myintLeft * 2
        myintWidth = myintHeight
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "CREATE LOG FILE>", "Create A Log File Every Time Analyse / Clean Is Run ", False, False, True, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        'Warning Messages
        ReDim mylist(0)
        mylist(0) = ""
        myintIndent = myintLeft
        myintWidth = myintHeight / 2
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_settings_label_backcolor, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "WARNING MESSAGES>", "Display A Message About Closing Web Browsers ", False, False, False, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(0)
        mylist(0) = "Show Warning About Open Web Browsers"
        myintIndent = myintLeft * 2
        myintWidth = myintHeight
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "WARN ABOUT OPEN WEB BROWSERS>", "When Checked Show Warning About Open Web Browsers - Clean Operaion ", False, False, True, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        '
        'Vault
        ReDim mylist(0)
        mylist(0) = ""
        myintIndent = myintLeft
        myintWidth = myintHeight / 2
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_settings_label_backcolor, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "SEND TO VAULT (PRO Version Only)>", "Deleted Items Will Be Moved To A Vault. Only Available In PRO Version ", False, False, False, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
        '
        ReDim mylist(0)
        mylist(0) = "Deleted Items Will Be Moved To A Vault. Only Available In PRO Version "
        myintIndent = myintLeft * 2
        myintWidth = myintHeight
        add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_backcolor_normal, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, "SEND TO VAULT (PRO Version Only)>", "When Checked Deleted Items Will Be Moved To A Vault. Only Available In PRO Version ", False, False, True, False, False, mylist, False)
        myintTop = myintTop + myintWidth + 2
    End Sub
#End Region

#Region "General Layout"
    ''' <summary>
    ''' Stores the checkbox state as a registry string, using the checkbox's Tag as the value name.
    ''' Binding is late, so any sender must expose Tag and CheckState.
    ''' </summary>
    Public Sub checkb_settings_value_changed(ByVal sender As Object, ByVal e As EventArgs)
        My.Computer.Registry.SetValue(acdb_registry_path, sender.Tag, sender.checkstate, Microsoft.Win32.RegistryValueKind.String)
    End Sub
    '
    '
    Public Sub combob_settings_value_changed(ByVal sender As Object, ByVal e As EventArgs)
        ' Stores the selected index as a string, for example "1", which check_for_update reads
        ' back as weekly. An index of -1 (nothing selected) falls into check_for_update's never
        ' branch.
        My.Computer.Registry.SetValue(acdb_registry_path, sender.Tag, sender.selectedindex, Microsoft.Win32.RegistryValueKind.String)
    End Sub
#End Region

#Region "settings build sub menu"
    ''' <summary>
    ''' Builds the right-hand item page for one category. Menu entries look like title + sub +
    ''' "&gt;" + item + "&gt;", such as "SYSTEM&gt;TEMP&gt;OLD FILES&gt;". The code finds the
    ''' distinct subs under the title ("TEMP&gt;"), adds a header row for each, and then adds one
    ''' checkbox per distinct item beneath it (text "Old Files", Tag holding the full entry string).
    ''' Checkbox states are copied from CLB_MenuItems, so this list stays the single source of
    ''' truth.
    ''' </summary>
    Public Sub settings_build_sub_menu(ByRef title As String)
        Dim myfilecnt_main As Integer
        Dim mysubcnt As Integer
        Dim myitemcnt As Integer
        Dim myftposfound As Boolean
        Dim myfilefoundat As Integer
        Dim myfile As String
        Dim myfiles(0) As String
        Dim mysubfiles(0) As String
        Dim myintTop As Double = 8
        Dim myintLeft As Double = 8
        Dim myintIndent As Double = 8
        Dim myintHeight As Double = 50
        Dim myintWidth As Double
        Dim mychk As CheckBox
        Dim mytitle As Label
        Dim mylist(0) As String
        Call Form1_Panel_Start_Right_Controls_Clear()
        System.Windows.Forms.Application.DoEvents()
        '
        ShowBackgroundImage = False
        Form1.Panel_Main.BackgroundImage = Nothing
        '
        Form1.ToolTip2.RemoveAll()
        Form1.ToolTip2.IsBalloon = False
        '
        'check for new items
        If InStr(title, "(NEW)", CompareMethod.Text) <> 0 Then
            ' A title marked as new has its first five characters dropped and is trimmed, so
            ' "(NEW) SYSTEM>" becomes "SYSTEM>" and matches the plain menu entries.
            title = Trim(Mid(title, 6))
        End If
        '
        'build out userown items
        If title = "USER OWN ITEMS>" Then
            ' The user-own page has its own builder and takes none of the progress bar or list
            ' handling below.
            Call build_userown_page(Form1.Panel_Start_Right)
        Else
            '
            Form1.Cursor = Cursors.WaitCursor
            Form1.ProgressBar_Loading.Visible = True
            Form1.ProgressBar_Loading.Value = 0
            '
            'Select All
            mychk = New CheckBox
            ' The Select All box gets no Top or Left, so it sits at the panel origin; myintTop is
            ' advanced past its height so the rows start below it.
            With mychk
                .AutoSize = False
                .AutoEllipsis = True
                .Text = "Select All"
                .ForeColor = acdb_graphics_forecolor_normal
                .Font = acdb_font
                .Cursor = Cursors.Hand
            End With
            AddHandler mychk.CheckedChanged, AddressOf cb_selectAll_value_changed
            myintTop = myintTop + mychk.Height + 2
            Form1.Panel_Start_Right.Controls.Add(mychk)
            '
            'search checklist
            For myfilecnt_main = 0 To Form1.CLB_MenuItems.Items.Count - 1
                ' Collects the part after the title for every entry that starts with the title.
                ' myfiles keeps its initial empty slot at index 0, which is why the loops below
                ' start at 1.
                myfile = Form1.CLB_MenuItems.Items.Item(myfilecnt_main)
                If Mid(myfile, 1, Len(title)) = title Then
                    ReDim Preserve myfiles(myfiles.Count)
                    myfiles(myfiles.Count - 1) = Mid(myfile, Len(title) + 1)
                End If
            Next myfilecnt_main
            '
            For myfilecnt_main = 1 To myfiles.Count - 1
                ' The sub name is the text up to and including the first ">". A suffix with no ">"
                ' gives an empty string, which matches the empty placeholder and is therefore
                ' never added.
                myfile = Mid(myfiles(myfilecnt_main), 1, InStr(myfiles(myfilecnt_main), ">", CompareMethod.Text))
                myftposfound = False
                For mysubcnt = 0 To mysubfiles.Count - 1
                    If mysubfiles(mysubcnt) = myfile Then
                        myftposfound = True
                    End If
                Next mysubcnt
                If myftposfound = False Then
                    ReDim Preserve mysubfiles(mysubfiles.Count)
                    mysubfiles(mysubfiles.Count - 1) = myfile
                End If
            Next myfilecnt_main
            '
            For myfilecnt_main = 1 To mysubfiles.Count - 1 ' Count> mysubfiles
                '
                Form1.ProgressBar_Loading.Value = myfilecnt_main / mysubfiles.Count / 0.01
                Form1.ProgressBar_Loading.Refresh()
                '
                ReDim myfiles(0)
                '
                'builds main menu item
                'select properites no checkbox
                ReDim mylist(0)
                ' myfiles is emptied back to a single placeholder slot so it can be reused for
                ' this sub's items. The header row's list holds "settings>" followed by the full
                ' title and sub prefix.
                mylist(0) = "settings>" & title & mysubfiles(myfilecnt_main)
                '
                myintIndent = myintLeft
                myintWidth = myintHeight
                add_main_panel_control_settings(Form1.Panel_Start_Right, acdb_graphics_settings_label_backcolor, myintTop, myintIndent, Form1.Panel_Start_Right.ClientRectangle.Width - (myintLeft + myintIndent), myintWidth, title & mysubfiles(myfilecnt_main), "Set Cleaning Options For " & mysubfiles(myfilecnt_main), True, True, True, False, False, mylist, False)
                myintTop = myintTop + myintWidth + 2
                System.Windows.Forms.Application.DoEvents()
                '
                'search for items in menuitems checklist
                For myitemcnt = 0 To Form1.CLB_MenuItems.Items.Count - 1
                    ' Compares only the first Len(title)+Len(sub) characters, then keeps the
                    ' distinct remainder of each matching entry as the item name.
                    myfile = Mid(Form1.CLB_MenuItems.Items.Item(myitemcnt), 1, Len(title) + Len(mysubfiles(myfilecnt_main)))
                    If myfile = title & mysubfiles(myfilecnt_main) Then
                        'If the file is found
                        'the splits off the category
                        myfile = Mid(Form1.CLB_MenuItems.Items.Item(myitemcnt), Len(title) + Len(mysubfiles(myfilecnt_main)) + 1)
                        '
                        'Checks to make sure that file 
                        'doesnt already exist in myfiles
                        myftposfound = False
                        For mysubcnt = 0 To myfiles.Count - 1
                            If myfiles(mysubcnt) = myfile Then
                                myftposfound = True
                            End If
                        Next mysubcnt
                        '
                        'if file not found then 
                        'the file is added to myfiles
                        If myftposfound = False Then
                            ReDim Preserve myfiles(myfiles.Count)
                            myfiles(myfiles.Count - 1) = myfile
                        End If
                    End If
                Next myitemcnt
                '
                'builds items
                'select options checkbox 
                '
                For mysubcnt = 1 To myfiles.Count - 1
                    ' Each item becomes a checkbox whose Text drops the trailing ">" and is
                    ' proper-cased, and whose Tag holds the full entry string that
                    ' sub_menuitem_click looks up.
                    Dim mynewchk As New CheckBox
                    With mynewchk
                        .AutoSize = False
                        .AutoEllipsis = True
                        .BackColor = Color.Transparent
                        .ForeColor = acdb_graphics_forecolor_selected
                        .Top = myintTop
                        .Left = myintIndent * 3
                        .Width = Form1.Panel_Start_Right.ClientRectangle.Width - (.Left + .Left)
                        .Tag = title & mysubfiles(myfilecnt_main) & myfiles(mysubcnt)
                        .TextAlign = ContentAlignment.MiddleLeft
                        .Text = StrConv(Mid(myfiles(mysubcnt), 1, Len(myfiles(mysubcnt)) - 1), VbStrConv.ProperCase)
                        .Cursor = Cursors.Hand
                        'marks the item if it is new
                        For myitemcnt = 0 To Form1.CLB_NewMenuItems.Items.Count - 1
                            ' Items listed in CLB_NewMenuItems are shown with the same "(NEW) "
                            ' marker that the title handling above strips.
                            If Form1.CLB_NewMenuItems.Items(myitemcnt) = .Tag Then
                                .Text = "(NEW) " & .Text
                            End If
                        Next myitemcnt
                        '
                        'resets the value of checkbox
                        'back to what was previously
                        'saved in the menu items list
                        For myitemcnt = 0 To Form1.CLB_MenuItems.Items.Count - 1
                            ' The saved state is copied onto the box before the CheckedChanged
                            ' handler is attached, so restoring it does not write back or trigger
                            ' the header updates. myfilefoundat records the matching index for the
                            ' tooltip lookup.
                            If Form1.CLB_MenuItems.Items.Item(myitemcnt).ToString = .Tag Then
                                myfilefoundat = myitemcnt
                                If Form1.CLB_MenuItems.GetItemCheckState(myitemcnt) = CheckState.Checked Then
                                    .CheckState = CheckState.Checked
                                Else
                                    .CheckState = CheckState.Unchecked
                                End If
                            End If
                        Next myitemcnt
                    End With
                    '
                    'add handler for check box changed
                    AddHandler mynewchk.CheckedChanged, AddressOf sub_menuitem_click
                    '
                    'add the tooltip text to the menu item
                    Try
                        ' The help list is read at the same index as the menu list, so the two
                        ' lists must stay parallel. A failed lookup just leaves the box without a
                        ' tooltip.
                        Form1.ToolTip2.SetToolTip(mynewchk, Form1.CLB_MenuItems_Help.Items.Item(myfilefoundat))
                    Catch ex As Exception

                    End Try
                    '
                    myintTop = myintTop + mynewchk.Height + 2
                    Form1.Panel_Start_Right.Controls.Add(mynewchk)
                Next mysubcnt
                '
            Next myfilecnt_main
            '
            '
            'add spacer
            mytitle = New Label
            ' A zero-height label at the final top marks where the page content ends.
            With mytitle
                .AutoSize = False
                .Top = myintTop
                .Left = 0
                .Height = 0
            End With
            Form1.Panel_Start_Right.Controls.Add(mytitle)
            '
            Form1.Cursor = Cursors.Default
            Form1.ProgressBar_Loading.Visible = False
            Form1.ProgressBar_Loading.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets every CheckBox held inside child Panels of the right panel to the state of Select All.
    ''' Item checkboxes added directly to the right panel are not touched. selectingALL is raised
    ''' for the duration so that sub_menuitem_click leaves the wait cursor alone.
    ''' </summary>
    Public Sub cb_selectAll_value_changed(ByVal sender As Object, ByVal e As EventArgs)
        Dim mypanel As Panel
        Dim mycontrol As Control
        Dim mychecked As Boolean = sender.checkstate
        Form1.Cursor = Cursors.WaitCursor
        selectingALL = True
        For Each myobj As Object In Form1.Panel_Start_Right.Controls
            If TypeOf myobj Is Panel Then
                mypanel = CType(myobj, Panel)
                For Each mycontrol In mypanel.Controls
                    If TypeOf mycontrol Is CheckBox Then
                        Dim myc As CheckBox = CType(mycontrol, CheckBox)
                        '
                        'set or clear the checkboxes
                        If mychecked = True Then
                            ' Each box is first flipped to the opposite state when it already has
                            ' the target state, so the final assignment always raises
                            ' CheckedChanged and its handler runs for every box, whatever its
                            ' prior state.
                            If myc.Checked Then
                                myc.Checked = False
                            End If
                            myc.Checked = True
                        Else
                            If myc.Checked = False Then
                                myc.Checked = True
                            End If
                            myc.Checked = False
                        End If
                    End If
                Next mycontrol
            End If
        Next myobj
        Form1.Cursor = Cursors.Default
        selectingALL = False
    End Sub
#End Region

#Region "settings sub menu clicked"
    ''' <summary>
    ''' CheckedChanged handler for item checkboxes. It writes the state into the CLB_MenuItems entry
    ''' whose text equals the Tag, removes that entry from the new-items list, keeps the matching
    ''' header checkbox in line, and refreshes the selected-count label.
    ''' </summary>
    Public Sub sub_menuitem_click(ByVal sender As Object, ByVal e As EventArgs)
        Dim mycnt As Integer
        Dim myarraysize As Integer
        Dim mysubarraysize As Integer
        Dim mypos As Integer
        Dim myCheck As Boolean
        Dim mycm As String = sender.tag
        Form1.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        '
        For mycnt = 0 To Form1.CLB_MenuItems.Items.Count - 1
            '
            If Form1.CLB_MenuItems.Items.Item(mycnt) = sender.tag Then
                ' The entry is found by exact text comparison, so the Tag must hold the full menu
                ' string built in settings_build_sub_menu.
                If sender.Checked = True Then
                    Form1.CLB_MenuItems.SetItemCheckState(mycnt, CheckState.Checked)
                Else
                    Form1.CLB_MenuItems.SetItemCheckState(mycnt, CheckState.Unchecked)
                End If
            End If
            '
        Next mycnt
        '
        '
        'If item was New Clear from new Items
        Try
            ' Once the user has toggled an item, it no longer counts as new; errors raised during
            ' this pass are ignored.
            For mycnt = 0 To Form1.CLB_NewMenuItems.Items.Count - 1
                If Form1.CLB_NewMenuItems.Items.Item(mycnt) = sender.tag Then
                    Form1.CLB_NewMenuItems.Items.RemoveAt(mycnt)
                End If
            Next mycnt
        Catch ex As Exception

        End Try
        '
        Dim mytagpanel As String = ""
        ' A header panel applies when its LabelLarge tag plus ">" is a case-insensitive prefix of
        ' the clicked item's tag. Checking an item always checks the header box. Unchecking an
        ' item clears the header only when no CLB_MenuItems entry starting with the header box's
        ' text is still checked. updateCheckbox is lowered while the header box is changed and
        ' raised again afterwards.
        For mycnt = 0 To Form1.Panel_Start_Right.Controls.Count - 1
            If TypeOf Form1.Panel_Start_Right.Controls.Item(mycnt) Is Panel Then
                For myarraysize = 0 To Form1.Panel_Start_Right.Controls.Item(mycnt).Controls.Count - 1
                    Dim myname As String = Form1.Panel_Start_Right.Controls.Item(mycnt).Controls.Item(myarraysize).Name
                    If myname = "LabelLarge" Then
                        'Gets the title of the panel
                        'and sets the panel tag
                        mytagpanel = Form1.Panel_Start_Right.Controls.Item(mycnt).Controls.Item(myarraysize).Tag & ">"
                        If mytagpanel <> "" Then
                            If UCase(Mid(mycm, 1, Len(mytagpanel))) = UCase(mytagpanel) Then
                                For mysubarraysize = 0 To Form1.Panel_Start_Right.Controls.Item(mycnt).Controls.Count - 1
                                    Dim myname1 As String = Form1.Panel_Start_Right.Controls.Item(mycnt).Controls.Item(mysubarraysize).Name
                                    If myname1 = "Settings CheckBox" Then
                                        Dim mysubbox As CheckBox = CType(Form1.Panel_Start_Right.Controls.Item(mycnt).Controls.Item(mysubarraysize), CheckBox)
                                        '
                                        'This bit previously was causing the system to loop
                                        'When an item is clicked it was checking all the items and updating all the boxes
                                        'which in turn was causing a loop to
                                        'take length of time depending on how many items were in the list
                                        'after clicking first item it should only check the selected item rather then
                                        'the listbox as this will be clean by the registry value
                                        '
                                        If sender.Checked = True Then
                                            updateCheckbox = False
                                            mysubbox.Checked = True
                                            updateCheckbox = True
                                        Else
                                            myCheck = False

                                            For mypos = 0 To Form1.CLB_MenuItems.Items.Count - 1
                                                If UCase(Mid(Form1.CLB_MenuItems.Items.Item(mypos), 1, Len(mysubbox.Text))) = UCase(mysubbox.Text) Then
                                                    If (Form1.CLB_MenuItems.GetItemChecked(mypos)) Then
                                                        myCheck = True
                                                    End If
                                                End If
                                            Next mypos
                                            '
                                            If myCheck = False Then
                                                updateCheckbox = False
                                                mysubbox.Checked = False
                                                updateCheckbox = True
                                            End If
                                        End If
                                    End If
                                Next mysubarraysize
                            End If
                        End If
                    End If
                Next myarraysize
            End If
        Next mycnt
        '
        If selectingALL = False Then
            Form1.Cursor = Cursors.Default
        End If
        mytagpanel = ""
        'adds the right amount of 0 to the itemcount
        Try
            ' Builds a zero-padded number format with as many digits as the total count has. For
            ' example, 1234 items gives "0000", so 7 selected shows "0007". "#" is used if
            ' building the format fails.
            For mycnt = 1 To Len(Form1.CLB_MenuItems.Items.Count.ToString)
                mytagpanel = mytagpanel & "0"
            Next mycnt
        Catch ex As Exception
            mytagpanel = "#"
        End Try
        '
        Form1.Label_selected.Text = Format(Form1.CLB_MenuItems.CheckedItems.Count, mytagpanel) & " Currently Selected Items" & vbNewLine & Format(Form1.CLB_MenuItems.Items.Count, mytagpanel) & " Possible Items"
    End Sub
#End Region

#Region "build_option_buttons"
    ''' <summary>
    ''' Fills the left panel with the main menu: an optional tools button, a drives button, then one
    ''' button per distinct top-level category, taken from the text up to the first "&gt;" of each
    ''' CLB_MenuItems entry in first-seen order. Each button's slot is acdb_settings_buttons_height
    ''' plus an 8-pixel gap.
    ''' </summary>
    Public Sub build_option_buttons()
        Dim mycnt As Integer
        Dim mysubcnt As Integer
        Dim mysubwitharraysize As Integer = 0
        Dim mysubfiles(0) As String
        Dim myitem As String
        Dim myitemfound As Boolean
        Dim myitemisnew As Boolean
        Dim mynewarraysize(0) As Integer
        Dim myintTop As Double = 8
        Dim myintLeft As Double = 8
        '
        Call Form1_Panel_Start_left_Controls_Clear()
        '
        For mycnt = 0 To Form1.CLB_MenuItems.Items.Count - 1
            '
            myitem = Form1.CLB_MenuItems.Items.Item(mycnt)
            '
            myitemisnew = False
            ' Case-insensitive check of whether the current entry is listed in CLB_NewMenuItems.
            For mysubcnt = 0 To Form1.CLB_NewMenuItems.Items.Count - 1
                If UCase(myitem) = UCase(Form1.CLB_NewMenuItems.Items.Item(mysubcnt)) Then
                    myitemisnew = True
                End If
            Next mysubcnt
            '
            myitem = Mid(Form1.CLB_MenuItems.Items.Item(mycnt), 1, InStr(Form1.CLB_MenuItems.Items.Item(mycnt), ">", CompareMethod.Text))
            '
            myitemfound = False
            ' Unlike the other builders, mysubfiles has no placeholder here: index 0 receives the
            ' first category, because mysubwitharraysize starts at 0. If CLB_MenuItems is empty,
            ' the single empty slot stays, and one button titled with only the spacer is still
            ' added.
            For mysubcnt = LBound(mysubfiles) To UBound(mysubfiles)
                If mysubfiles(mysubcnt) = myitem Then
                    myitemfound = True
                End If
            Next mysubcnt
            '
            'add detail if not found
            If myitemfound = False Then
                ' The array grows by one slot for each new category, and mysubwitharraysize always
                ' equals the number of categories stored so far.
                ReDim Preserve mysubfiles(mysubwitharraysize)
                If myitemisnew Then
                    ReDim Preserve mynewarraysize(mynewarraysize.Count)
                    mynewarraysize(mynewarraysize.Count - 1) = mysubwitharraysize
                End If
                mysubfiles(mysubwitharraysize) = myitem
                mysubwitharraysize = mysubwitharraysize + 1
            End If
        Next mycnt
        '
        If ac3_pro_version = 2 Then
            ' Only when ac3_pro_version equals 2; otherwise the drives button takes the first slot
            ' at top 8.
            add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - (myintLeft + myintLeft), acdb_settings_buttons_height, "Pro Tools.>", "Access Your atomiccleaner3 PRO Tools.>", False, False, False, True)
            myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        End If
        '
        add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - (myintLeft + myintLeft), acdb_settings_buttons_height, "My Drives>", "Information about the drive[s] attached to this computer.>", False, False, False, True)
        myintTop = myintTop + acdb_settings_buttons_height + myintLeft
        '
        For mycnt = 0 To mysubfiles.Count - 1
            ' Category titles are prefixed with acdb_general_name_spacer, and these buttons pass
            ' True in the first two flags, unlike the settings buttons.
            add_main_panel_control(Form1.Panel_Start_left, myintTop, myintLeft, Form1.Panel_Start_left.ClientRectangle.Width - (myintLeft + myintLeft), acdb_settings_buttons_height, acdb_general_name_spacer & mysubfiles(mycnt), "Cleans / Analyses the areas selected in " & vbNewLine & mysubfiles(mycnt), True, True, False, True)
            myintTop = myintTop + acdb_settings_buttons_height + myintLeft

        Next mycnt
        '
        'add spacer
        Dim mytitle As New Label
        With mytitle
            .Name = "spacer"
            .AutoSize = False
            .Top = myintTop
            .Left = 8
            .Height = 1
            .ForeColor = Color.Transparent
            .BackColor = Color.Transparent
            .Text = ""
            .Width = Form1.Panel_Start_left.ClientRectangle.Width - (.Left * 2)
            .Visible = True
            .BorderStyle = BorderStyle.None
        End With
        Form1.Panel_Start_left.Controls.Add(mytitle)
        mytitle.Image = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' Shows the home status page: product name and version, the last used, clean and scan registry
    ''' values, operating system, processor, memory and any pending update notices, all in one label
    ''' over a drawn frame. It also refreshes the selected-count label with the same zero-padded
    ''' format as sub_menuitem_click.
    ''' </summary>
    Public Sub build_currently_selected()
        '
        Dim mycntc As Integer
        Dim mypointer As Integer = 0
        Dim mytrace As Integer = 0
        '
        Dim msg As String = vbNewLine & " " & Application.ProductName & vbNewLine & " Version: " & Application.ProductVersion & vbNewLine
        Dim mytagpanel As String
        '
        Try
            ' Scrolls the right panel back to the top so the new label is placed at the visible
            ' origin; failures are ignored.
            Form1.Panel_Start_Right.VerticalScroll.Value = 0
        Catch ex As Exception

        End Try
        '
        For mycntc = 0 To Form1.CLB_MenuItems.Items.Count - 1
            '
            If Form1.CLB_MenuItems.Items(mycntc) = "USER OWN ITEMS>" Then
            Else
                '
                'get total selected count
                mypointer = mypointer + 1
                '
                If Form1.CLB_MenuItems.GetItemChecked(mycntc) Then
                    mytrace = mytrace + 1
                End If
            End If
        Next mycntc
        '
        'userown
        For mycntc = 0 To Form1.CLB_userown.Items.Count - 1
            '
            mypointer = mypointer + 1
            '
            If Form1.CLB_userown.GetItemChecked(mycntc) Then
                mytrace = mytrace + 1
            End If
            '
        Next mycntc
        '
        '
        mytagpanel = ""
        'adds the right amount of 0 to the itemcount
        Try
            For mycntc = 1 To Len(Form1.CLB_MenuItems.Items.Count.ToString)
                mytagpanel = mytagpanel & "0"
            Next mycntc
        Catch ex As Exception
            mytagpanel = "#"
        End Try
        '
        Form1.Label_selected.Text = Format(Form1.CLB_MenuItems.CheckedItems.Count, mytagpanel) & " Currently Selected Items" & vbNewLine & Format(Form1.CLB_MenuItems.Items.Count, mytagpanel) & " Possible Items"
        '
        msg = msg & vbNewLine & vbNewLine
        ' Missing registry values read back as empty strings, so the lines still appear with blank
        ' dates.
        msg = msg & " Last Used:  " & My.Computer.Registry.GetValue(acdb_registry_path, "Last Used", "") & vbNewLine
        msg = msg & " Last Clean: " & My.Computer.Registry.GetValue(acdb_registry_path, "Last Clean", "") & vbNewLine
        msg = msg & " Last Scan:  " & My.Computer.Registry.GetValue(acdb_registry_path, "Last Scan", "") & vbNewLine & vbNewLine
        ' Memory is the total physical bytes divided by 1073741824 (2^30) and rounded to two
        ' decimals; for example, 17179869184 bytes shows as 16GB. The processor name comes from
        ' the registry key of the first CPU.
        msg = msg & " System Info" & _
                        Environment.NewLine & " Operating System: " & My.Computer.Info.OSFullName & Environment.NewLine & _
                        " Processor: " & My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\SYSTEM\CentralProcessor\0", "ProcessorNameString", Nothing) & _
                        Environment.NewLine & (String.Format(" Memory: {0}GB RAM", Math.Round(My.Computer.Info.TotalPhysicalMemory / 1073741824, 2).ToString) & vbNewLine)
        '
        'if new version is available
        If AC_updateAvailableProgram Then
            msg = msg & vbNewLine & " A New Program Update is Available" & vbNewLine & "    Click The Blue Download Button Below" & vbNewLine
        End If
        If AC_updateAvailableDatabase Then
            msg = msg & vbNewLine & " A New Database Update is Available" & vbNewLine & "    Click The Green Download Button Below" & vbNewLine
        End If

        ' The panel is cleared only after the message is built, so any earlier control is still on
        ' screen while the registry and system information are being read.
        Call Form1_Panel_Start_Right_Controls_Clear()
        '
        Dim mytitle As New Label
        With mytitle
            .AutoSize = False
            .Name = "CurrentSelection"
            .Top = 5
            .Left = 5
            .Width = Form1.Panel_Start_Right.ClientRectangle.Width - (.Left * 2)
            .Height = Form1.Panel_Start_Right.ClientRectangle.Height - (.Top * 2)
            .BorderStyle = BorderStyle.None
            .Text = msg
            .Visible = True
            .Font = System.Drawing.SystemFonts.CaptionFont
            .BackColor = Color.Transparent
            .ForeColor = Color.Black
            '
            'build bmp for graphics
            Dim bmp As Bitmap = New Bitmap(.Width, .Height)
            Dim grfc As Graphics = Graphics.FromImage(bmp)
            Dim mysrc As Rectangle
            Dim myrec As Rectangle
            Dim myleft As Double
            Dim mytop As Double
            Dim mywidth As Double
            Dim myheight As Double
            Try
                grfc.Clear(Color.Transparent)
                mysrc = New Rectangle(0, 0, My.Resources.logo_transparent.Width / 4 * 3, My.Resources.logo_transparent.Height / 4 * 3)
                myleft = .Width / 3
                mytop = .Height / 3
                mywidth = bmp.Width - myleft
                myheight = bmp.Height - mytop
                If mywidth > myheight Then
                    myheight = mywidth
                ElseIf myheight > mywidth Then
                    mywidth = myheight
                End If
                myrec = New Rectangle((bmp.Width - mywidth), (bmp.Height - myheight), mywidth, myheight)
                ' With width W, black lines are drawn at x=W-2, x=W-1 and the matching bottom
                ' rows, and light-gray lines at x=0 and x=1 and the matching top rows. The gray
                ' rectangles' right and bottom edges fall outside the bitmap and are clipped. The
                ' result is a two-pixel frame, light on the top and left and dark on the bottom
                ' and right.
                myrec = New Rectangle(0, 0, bmp.Width - 2, bmp.Height - 2)
                grfc.DrawRectangle(Pens.Black, myrec)
                myrec = New Rectangle(0, 0, bmp.Width - 1, bmp.Height - 1)
                grfc.DrawRectangle(Pens.Black, myrec)
                myrec = New Rectangle(0, 0, bmp.Width + 2, bmp.Height + 2)
                grfc.DrawRectangle(Pens.LightGray, myrec)
                myrec = New Rectangle(1, 1, bmp.Width + 2, bmp.Height + 2)
                grfc.DrawRectangle(Pens.LightGray, myrec)
                '
                .Image = bmp
            Catch ex As Exception

            End Try
            ' Only the Graphics object is disposed; the bitmap stays alive as the label's Image.
            grfc.Dispose()
        End With
        Form1.Panel_Start_Right.Controls.Add(mytitle)
        '
        ShowBackgroundImage = False
        Form1.Panel_Main.BackgroundImage = Nothing
    End Sub


    ''' <summary>
    ''' Lists the new menu items in a read-only multi-line TextBox filling the right panel, headed
    ''' by their count. Word wrap is off and both scroll bars are on, so long entry strings scroll
    ''' sideways instead of wrapping.
    ''' </summary>
    Public Sub build_newitems_text()
        Dim mycntb As Integer
        Dim myitemcount As Integer
        Dim mymsg As String
        '
        'build_new_items
        myitemcount = Form1.CLB_NewMenuItems.Items.Count
        mymsg = myitemcount & UCase(" New Menu Items Have Been Added") & vbNewLine & vbNewLine
        mymsg = mymsg & UCase("All New Menu Items Are Set To Not Clean By Default") & vbNewLine & vbNewLine
        '
        For mycntb = 0 To Form1.CLB_NewMenuItems.Items.Count - 1
            mymsg = mymsg & Form1.CLB_NewMenuItems.Items.Item(mycntb) & vbNewLine
        Next mycntb
        '
        Call Form1_Panel_Start_Right_Controls_Clear()
        '
        Dim mytitle As New TextBox
        With mytitle
            .Name = "NewItemsLabel"
            .AutoSize = False
            .WordWrap = False
            .Multiline = True
            .Top = 5
            .Left = 5
            .Width = Form1.Panel_Start_Right.ClientRectangle.Width - (.Left * 2)
            .Height = Form1.Panel_Start_Right.ClientRectangle.Height - (.Top * 2)
            .BorderStyle = BorderStyle.FixedSingle
            .Text = mymsg
            .Visible = True
            .BackColor = Form1.BackColor
            .ForeColor = Color.Black
            .ScrollBars = ScrollBars.Both
            .ReadOnly = True
        End With
        Form1.Panel_Start_Right.Controls.Add(mytitle)
        '
        ShowBackgroundImage = False
        Form1.Panel_Main.BackgroundImage = Nothing
        '
    End Sub
    '
    '
    Public Sub write_error(ByRef subname As String, ByRef appname As String, ByRef msg As String, ByRef err As String)
        ' Appends a five-line record to the error log: sub name, app name, message and error text
        ' in lower case, then a blank separator line. There is no Try here, so a failure to open
        ' the log reaches the caller.
        Dim myoutfile As Integer = FreeFile()
        FileOpen(myoutfile, acdb_errorfile_log, OpenMode.Append, OpenAccess.Write)
        PrintLine(myoutfile, subname)
        PrintLine(myoutfile, appname)
        PrintLine(myoutfile, LCase(msg))
        PrintLine(myoutfile, LCase(err))
        PrintLine(myoutfile, "")
        FileClose(myoutfile)
    End Sub

#Region "build bmp functions"
    ''' <summary>
    ''' Loads the button and icon bitmaps from resources, leaving a field Nothing if its load
    ''' throws, then draws the clean bitmap. acdb_font must already be set by build_font; if it is
    ''' Nothing, the drawing throws and acdb_graphic_bmp_clean ends up Nothing.
    ''' </summary>
    Public Sub build_graphic_bmps()
        Dim original_rectangle As Rectangle
        Try
            acdb_graphic_bmp_hover = My.Resources.bigbuttonhover
        Catch ex As Exception
            acdb_graphic_bmp_hover = Nothing
        End Try
        Try
            acdb_graphic_bmp_normal = My.Resources.bigbutton
        Catch ex As Exception
            acdb_graphic_bmp_normal = Nothing
        End Try
        Try
            acdb_graphic_bmp_selected = My.Resources.bigbuttonclick
        Catch ex As Exception
            acdb_graphic_bmp_selected = Nothing
        End Try
        Try
            acdb_graphic_bmp_analyse = My.Resources.mag
        Catch ex As Exception
            acdb_graphic_bmp_analyse = Nothing
        End Try
        Try
            acdb_graphic_bmp_settings = My.Resources.cog_settings
        Catch ex As Exception
            acdb_graphic_bmp_settings = Nothing
        End Try
        '
        'build clean bmp
        Try
            ' A square bitmap 5 font heights on each side. With a font height of 20, it is
            ' 100×100, and "CLEAN" is drawn from x=20 at top 50-10=40, so the text is vertically
            ' centred.
            acdb_graphic_bmp_clean = New Bitmap(acdb_font.Height * 5, acdb_font.Height * 5)
            Dim mygraph As Graphics = Graphics.FromImage(acdb_graphic_bmp_clean)
            Dim mytextheight As Single = acdb_font.Height * 2
            Dim mytextwidth As Single = (acdb_graphic_bmp_clean.Height / 2) - (acdb_font.Height / 2)
            ' The brush and pen use the same semi-transparent colour as
            ' acdb_graphics_forecolor_normal (alpha 100).
            Dim myBrush As New SolidBrush(Color.FromArgb(100, 0, 138, 217))
            Dim mypen As Pen
            Dim mycnt As Double

            mypen = New Pen(Color.FromArgb(100, 0, 138, 217))
            mygraph.Clear(Color.Transparent)
            original_rectangle = New Rectangle(acdb_font.Height * 1, ((acdb_graphic_bmp_clean.Height / 2) - (acdb_font.Height / 2)), acdb_font.Height * 5, acdb_font.Height)
            mygraph.DrawString("CLEAN", acdb_font, myBrush, original_rectangle)
            ' Draws concentric circles, each inset by one more pixel on every side. With a font
            ' height of 20, insets 1 to 20 form a solid ring band 20 pixels thick around the text.
            For mycnt = 1 To acdb_font.Height
                original_rectangle = New Rectangle(mycnt, mycnt, (acdb_font.Height * 5) - (mycnt * 2), (acdb_font.Height * 5) - (mycnt * 2))
                mygraph.DrawArc(mypen, original_rectangle, 0, 360)
            Next mycnt
        Catch ex As Exception
            acdb_graphic_bmp_clean = Nothing
        End Try
        '
    End Sub

    Public Sub build_graphic_background_logo_bmps()
        Dim original_rectangle As Rectangle
        Dim original_background_rectangle As Rectangle
        Try
            ' A bitmap of the panel's size. Creating it throws when the panel has zero width or
            ' height, and the Catch then leaves the field Nothing.
            acdb_graphic_bmp_background_logo = New Bitmap(Form1.Panel_Main.Width, Form1.Panel_Main.Height)
            Dim mygraph As Graphics = Graphics.FromImage(acdb_graphic_bmp_background_logo)

            Dim mynewleft As Double
            Dim mynewTop As Double
            Dim mynewWidth As Double
            Dim mynewHeight As Double
            '
            mygraph.Clear(Color.Transparent)
            ' The source is the top-left three quarters of the logo resource in each direction.
            ' The destination is a square anchored to the bottom-right corner whose side is the
            ' larger of the remaining width and height. For example, a 900×600 client area gives
            ' left 600 and top 400, so the remainders are 300 and 200, the side is 300, and the
            ' destination rectangle is (600,300,300,300).
            original_rectangle = New Rectangle(0, 0, My.Resources.logo_transparent.Width / 4 * 3, My.Resources.logo_transparent.Height / 4 * 3)
            mynewleft = (Form1.Panel_Main.ClientRectangle.Width / 3) * 2
            mynewTop = (Form1.Panel_Main.ClientRectangle.Height / 3) * 2
            mynewWidth = acdb_graphic_bmp_background_logo.Width - mynewleft
            mynewHeight = acdb_graphic_bmp_background_logo.Height - mynewTop
            If mynewWidth > mynewHeight Then
                mynewHeight = mynewWidth
            ElseIf mynewHeight > mynewWidth Then
                mynewWidth = mynewHeight
            End If
            original_background_rectangle = New Rectangle(acdb_graphic_bmp_background_logo.Width - mynewWidth, acdb_graphic_bmp_background_logo.Height - mynewHeight, mynewWidth, mynewHeight)
            mygraph.DrawImage(My.Resources.logo_transparent, original_background_rectangle, original_rectangle, GraphicsUnit.Pixel)
            mygraph.Dispose()
            '
            'add background
            If ShowBackgroundImage = True Then
                ' Applied only while ShowBackgroundImage is True; the page builders clear that
                ' flag. The layout is None because the bitmap is already panel-sized, with the
                ' logo placed in its corner.
                Form1.Panel_Main.BackgroundImage = acdb_graphic_bmp_background_logo
                Form1.Panel_Main.BackgroundImageLayout = ImageLayout.None
                Form1.Panel_Main.Refresh()
            End If
        Catch ex As Exception
            acdb_graphic_bmp_background_logo = Nothing
        End Try
    End Sub

#End Region

#Region "build_font"
    ''' <summary>
    ''' Creates the shared bold 12-point font, falling back to the system status font's family if
    ''' the first constructor throws. The button height is set to three font heights, and both
    ''' left-panel builders use it for slot spacing, so this must run before them and before
    ''' build_graphic_bmps.
    ''' </summary>
    Public Sub build_font()
        '
        Try
            acdb_font = New Font("corber", 12, FontStyle.Bold)
        Catch ex As Exception
            Dim mystring As String = SystemFonts.StatusFont.Name
            acdb_font = New Font(mystring, 12, FontStyle.Bold)
        End Try
        '
        acdb_settings_buttons_height = acdb_font.Height * 3
        '
    End Sub
#End Region

#Region "Check for update"
    Public Sub check_for_update()
        Dim testConectionAttemptCounter As Integer = 1
        acdb_updateChecker = False
        Dim objreg As Object
        Dim objregic As Object
        ' Frequencies are read as late-bound objects. A missing value comes back as Nothing, which
        ' the late-bound comparison with 0 treats as zero, so an unset frequency counts as daily.
        objreg = My.Computer.Registry.GetValue(acdb_registry_path, "Check For DataBase Updates", Nothing)
        objregic = My.Computer.Registry.GetValue(acdb_registry_path, "Check For Program Updates", Nothing)

        '
        Dim objreglastcheck As Object = My.Computer.Registry.GetValue(acdb_registry_path, "Last Used", Nothing)
        '
        'check dbs
        chk_DBnow = False
        ' Example: a stored "1" on a Wednesday makes the database check due; on any other weekday
        ' it does not. A value of "2" is due only on the first day of the month.
        If objreg = 0 Then
            'daily checking of updates
            chk_DBnow = True
        ElseIf objreg = 1 Then
            'Check If update Weekly ---Wednesday---
            If Now.DayOfWeek = DayOfWeek.Wednesday Then
                chk_DBnow = True
            End If
        ElseIf objreg = 2 Then
            'Check If Monthly - 1st Day Of Month
            If Now.Day = 1 Then
                chk_DBnow = True
            End If
        Else
            'Never Check Is Set
            chk_DBnow = False

        End If
        '
        'check prgs
        chk_PGnow = False
        If objregic = 0 Then
            'daily checking of updates
            chk_PGnow = True
        ElseIf objregic = 1 Then
            'Check If update Weekly ---Wednesday---
            If Now.DayOfWeek = DayOfWeek.Wednesday Then
                chk_PGnow = True
            End If
        ElseIf objregic = 2 Then
            'Check If Monthly - 1st Day Of Month
            If Now.Day = 1 Then
                chk_PGnow = True
            End If
        Else
            'Never Check Is Set
            chk_PGnow = False

        End If

        ' A check is made when either the database check or the program check is due.
        If chk_DBnow = True Then
            acdb_updateChecker = True
        End If
        If chk_PGnow = True Then
            acdb_updateChecker = True
        End If


        '
        '
        If acdb_updateChecker = True Then
            Dim myMSG As String = "Checking For Update" & vbNewLine & "Please Wait..."
            update_msg(myMSG)
            ' Waits for the network for up to four attempts of about one second each, updating the
            ' splash label. The counter starts at 1 so the text reads "Attempt 1 of 4". After the
            ' fourth wait it reaches 5 and the loop ends.
            Do Until My.Computer.Network.IsAvailable = True
                SplashScreen1.Label1.Text = "Checking For Update. Attempting To Connect." & vbNewLine & "Please Wait...              Attempt " & testConectionAttemptCounter & " of 4"
                SplashScreen1.Refresh()
                System.Threading.Thread.Sleep(1000)
                testConectionAttemptCounter = testConectionAttemptCounter + 1
                If testConectionAttemptCounter > 4 Then Exit Do
            Loop
            ' A counter above 4 is treated as no network. Otherwise control passes to
            ' Form1.WebBrowser1, which navigates to the update-check address.
            If testConectionAttemptCounter > 4 Then
                'create temp file and write no network entry
                Dim myoutfile As Integer = FreeFile()
                ' The line uses the "code>text" form that BGW_show_msg reads; code 4 is shown in
                ' red on a transparent background. The file is opened in shared append mode so it
                ' adds to any pending messages.
                FileOpen(myoutfile, BGW_tempfile, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                PrintLine(myoutfile, "4>" & "Network Not Available. Unable To Check For Updates.")
                FileClose(myoutfile)
                '
                myMSG = "Network Not Available." & vbNewLine & "Unable To Check For Updates."
                update_msg(myMSG)
                System.Threading.Thread.Sleep(1000)
                '
                Form1.Label_infoB.Text = "New Message"
                Form1.Label_infoT.Text = "Network Not Available. Unable To Check For Updates."
                '
            Else
                'check for program update
                Form1.WebBrowser1.Navigate(AC_URL_CheckForUpdate)
            End If
        End If
    End Sub
#End Region

#Region "BGW_show_msg"
    ''' <summary>
    ''' Plays back each "code&gt;text" line of BGW.tmp on Form1's two info labels. Each message
    ''' shows for 5×waittime ms and is then blank for 2×waittime ms; with waittime 1000, that is 5 s
    ''' on and 2 s off per message. The file is only read here; save_BGW_tempfile archives and
    ''' deletes it.
    ''' </summary>
    Public Sub BGW_show_msg(ByRef waittime As Integer)
        Dim mystopwatch As New Stopwatch
        Dim myinfile As Integer
        Dim myinmsgcolour As Integer
        Dim myinmsgback As Color
        Dim myinmsgfore As Color
        Dim bgw_new_message As Boolean = False
        '
        If My.Computer.FileSystem.FileExists(BGW_tempfile) Then
            'read file
            myinfile = FreeFile()
            ' Opened shared for reading, so other code can still append while the messages play.
            FileOpen(myinfile, BGW_tempfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            '
            Do While EOF(myinfile) = False
                'build msg array
                BGW_infomsg = LineInput(myinfile)
                ' The code before the first ">" selects the colours; lines with an unlisted code
                ' are skipped without being shown or counted.
                Select Case Mid(BGW_infomsg, 1, InStr(BGW_infomsg, ">", CompareMethod.Text) - 1)
                    Case 1
                        'helpful prg, important app
                        myinmsgback = Color.Orange
                        myinmsgfore = Color.White
                        ' Codes 1 and 2 are dropped once updatemsg_shown is set.
                        If updatemsg_shown = True Then Continue Do
                    Case 2
                        'no help, Network will be slow
                        myinmsgback = Color.Chocolate
                        myinmsgfore = Color.White
                        If updatemsg_shown = True Then Continue Do
                    Case 3
                        'Update new Menu Options
                        myinmsgback = acdb_graphics_backcolor_normal
                        myinmsgfore = acdb_graphics_forecolor_normal
                        bgw_new_message = True
                    Case 4
                        'network not available
                        myinmsgback = Color.Transparent
                        myinmsgfore = Color.Red
                    Case 5
                        'working with pro version
                        myinmsgback = Color.PaleGreen
                        myinmsgfore = Color.Blue
                        ' Code 5 also moves info_panel_next_panel_top up by 2 pixels for each such
                        ' message.
                        info_panel_next_panel_top = info_panel_next_panel_top - 2
                    Case 6
                        'working with pro version
                        myinmsgback = Color.Transparent
                        myinmsgfore = Color.Blue
                    Case Else
                        Continue Do
                End Select
                '
                'remove the colour type marker
                'from infomsg
                BGW_infomsg = Mid(BGW_infomsg, InStr(BGW_infomsg, ">", CompareMethod.Text) + 1)
                '
                '
                'builds the info message
                'and new message count
                Try
                    ' The running count is parsed from the label text up to one character past the
                    ' first ".". For "3 .New Messages.", that takes "3 .N", and Val reads 3, so
                    ' the count becomes 4. Text without a ".", such as "New Message", gives its
                    ' first letter, which Val reads as 0, so the count restarts at 1.
                    myinmsgcolour = Val(Mid(Form1.Label_infoB.Text, 1, InStr(Form1.Label_infoB.Text, ".", CompareMethod.Text) + 1))
                Catch ex As Exception
                    myinmsgcolour = 0
                End Try
                myinmsgcolour = myinmsgcolour + 1
                With Form1.Label_infoB
                    If myinmsgcolour > 1 Then
                        .Text = myinmsgcolour & " .New Messages."
                    Else
                        .Text = myinmsgcolour & " .New Message."
                    End If
                    .BackColor = myinmsgback
                    .ForeColor = myinmsgfore
                    .Enabled = True
                    .Refresh()
                End With
                '
                With Form1.Label_infoT
                    .BackColor = myinmsgback
                    .ForeColor = myinmsgfore
                    .Text = BGW_infomsg
                    .Refresh()
                End With
                '
                'loop for x seconds
                With mystopwatch
                    .Reset()
                    .Start()
                End With
                ' Both waits pump messages and leave the whole read loop as soon as BGW_cancelRun
                ' is set.
                While mystopwatch.ElapsedMilliseconds < (5 * waittime)
                    System.Windows.Forms.Application.DoEvents()
                    '
                    If BGW_cancelRun Then Exit Do
                End While
                mystopwatch.Stop()
                '
                'updates the message displayed to return to clear
                With Form1.Label_infoB
                    .BackColor = Color.Transparent
                    .ForeColor = Color.Black
                End With
                With Form1.Label_infoT
                    .BackColor = Color.Transparent
                    .ForeColor = Color.Black
                    .Text = ""
                End With
                '
                'clear the messages
                'loop for x seconds
                With mystopwatch
                    .Reset()
                    .Start()
                End With
                While mystopwatch.ElapsedMilliseconds < (2 * waittime)
                    System.Windows.Forms.Application.DoEvents()
                    '
                    If BGW_cancelRun Then Exit Do
                End While
                mystopwatch.Stop()
                '
            Loop
            FileClose(myinfile)
            '
            If bgw_new_message = True Then
                ' After any code-3 message, a note about loading new menu items next run is shown
                ' with the same 5× and 2× timing; these two waits do not check BGW_cancelRun.
                bgw_new_message = False
                myinmsgback = acdb_graphics_backcolor_normal
                myinmsgfore = acdb_graphics_forecolor_normal
                '
                With Form1.Label_infoT
                    .BackColor = Color.Transparent
                    .ForeColor = Color.Black
                    .Text = "All New Menu Items Will Be Loaded Next Time The Program Is Run"
                    .Refresh()
                End With
                '
                'loop for x seconds
                With mystopwatch
                    .Reset()
                    .Start()
                End With
                Do While mystopwatch.ElapsedMilliseconds < (5 * waittime)
                    System.Windows.Forms.Application.DoEvents()
                Loop
                mystopwatch.Stop()
                '
                'updates the message displayed to return to clear
                With Form1.Label_infoB
                    .BackColor = Color.Transparent
                    .ForeColor = Color.Black
                End With
                With Form1.Label_infoT
                    .BackColor = Color.Transparent
                    .ForeColor = Color.Black
                    .Text = ""
                End With
                '
                'clear the messages
                'loop for x seconds
                With mystopwatch
                    .Reset()
                    .Start()
                End With
                Do While mystopwatch.ElapsedMilliseconds < (2 * waittime)
                    System.Windows.Forms.Application.DoEvents()
                Loop
                mystopwatch.Stop()
                '
            End If
            '
            '
            With Form1.Label_infoB
                ' The count label ends clickable with a hand cursor, and "Click To View" is
                ' appended only when it is not already present, so repeated runs do not stack the
                ' suffix.
                .BackColor = Color.Transparent
                .ForeColor = Color.Black
                .Enabled = True
                .Cursor = Cursors.Hand
                If InStr(.Text, "Click To View", CompareMethod.Text) Then
                Else
                    .Text = .Text & " Click To View"
                End If
            End With
        End If
    End Sub
#End Region

#Region "save temp file"
    ''' <summary>
    ''' Moves BGW.tmp lines into the info messages file, appending "&lt;" and a day-month-year stamp
    ''' to each, then deletes the temp file. Any exception is swallowed; the delete comes last, so a
    ''' failure before it leaves BGW.tmp in place.
    ''' </summary>
    Public Sub save_BGW_tempfile()
        Try
            If My.Computer.FileSystem.FileExists(BGW_tempfile) Then
                Dim infile As Integer
                Dim outfile As Integer
                ' Day and month are padded to two digits; for example, 5 March gives "05-03-"
                ' followed by the four-digit year.
                Dim mydate As String = Now.Day
                If Len(mydate) = 1 Then mydate = "0" & mydate
                Dim msg As String
                Dim msgtime As String = mydate
                mydate = Now.Month
                If Len(mydate) = 1 Then mydate = "0" & mydate
                msgtime = msgtime & "-" & mydate
                mydate = Now.Year
                msgtime = msgtime & "-" & mydate
                Dim myfoundit As Boolean
                '
                '
                'save the temp file
                If My.Computer.FileSystem.FileExists(acdb_infomessages) Then
                    ' Open the existing file.
                    infile = FreeFile()
                    ' When the archive already exists, the archive file is reopened and scanned
                    ' for every temp line, so a message stamped with the same date is never
                    ' written twice. The cost grows with temp lines × archive lines.
                    FileOpen(infile, BGW_tempfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                    '
                    'add temp file to existing data file
                    Do While EOF(infile) = False
                        'read from input file
                        msg = LineInput(infile)
                        myfoundit = False
                        '
                        'check if already in datafile
                        outfile = FreeFile()
                        ' The duplicate check compares the full stamped line, so the same text on
                        ' a different day is written again.
                        FileOpen(outfile, acdb_infomessages, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                        Do While EOF(outfile) = False
                            Dim myinfile As String = LineInput(outfile)
                            If myinfile = msg & "<" & msgtime Then
                                myfoundit = True
                            End If
                        Loop
                        FileClose(outfile)
                        '
                        'if needed write new loged msg to file
                        If myfoundit = False Then
                            outfile = FreeFile()
                            FileOpen(outfile, acdb_infomessages, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                            PrintLine(outfile, (msg & "<" & msgtime))
                            FileClose(outfile)
                        End If
                        '
                        'Next input message
                    Loop
                    FileClose(infile)
                    '
                    'delete the temp file
                    My.Computer.FileSystem.DeleteFile(BGW_tempfile)
                Else
                    'Create the datafile
                    infile = FreeFile()
                    ' When the archive does not exist, every temp line is copied without a
                    ' duplicate check, including repeats within the temp file itself.
                    FileOpen(infile, BGW_tempfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                    outfile = FreeFile()
                    FileOpen(outfile, acdb_infomessages, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                    '
                    Do While EOF(infile) = False
                        msg = LineInput(infile)
                        PrintLine(outfile, (msg & "<" & msgtime))
                    Loop
                    FileClose(outfile)
                    FileClose(infile)
                    My.Computer.FileSystem.DeleteFile(BGW_tempfile)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

    Public Sub create_restore_point()
        Dim myWSH As Integer = FreeFile()
        Dim mystring As String
        Dim mycnt As Integer
        Dim mytextbox As New TextBox
        '
        Dim response = MsgBox("Do You Want To Create A System Restore Point.", vbYesNo + vbQuestion)
        ' The restore point is attempted only when the user answers Yes; declining exits without
        ' trying the script fallback.
        If response = vbYes Then
            Dim ovaultRestore
            Try
                ' Binds to the WMI SystemRestore class through a moniker; if binding throws,
                ' control goes to the script fallback.
                ovaultRestore = GetObject("winmgmts:\\.\root\default:Systemrestore")
            Catch ex As Exception
                GoTo crpnotonwinxp
            End Try
            If Not (ovaultRestore Is Nothing) Then
                Try
                    ' A return value of 0 is taken as success. Any other value, or an exception,
                    ' sends control to the script fallback. If the bound object is Nothing, the
                    ' sub exits silently.
                    If ovaultRestore.CreateRestorePoint("My System Restored Point", 0, 100) = 0 Then
                        MsgBox("System Restore Point Created")
                    Else
                        GoTo crpnotonwinxp
                    End If
                Catch ex As Exception
                    GoTo crpnotonwinxp
                End Try
            End If
        End If
        Exit Sub
crpnotonwinxp:
        response = MsgBox("System Restore Point Could not Created!" & vbNewLine & vbNewLine & "Would You Like To Try To Create A System Restore Point By Using A VBScript." & vbNewLine & "Depending On Your Computer's Security You May Have To Allow A VBScript To Run.", vbYesNo + vbQuestion)
        ' The fallback writes the script resource, line by line, to acdb_restorePoint_scriptfile,
        ' overwriting any earlier copy, then starts it through the shell. A TextBox is used only
        ' to split the resource text into lines.
        If response = vbYes Then
            'if no Sysrestore object then use VBScript
            Try
                '
                mytextbox.Text = My.Resources.RestorePoint
                '
                FileOpen(myWSH, acdb_restorePoint_scriptfile, OpenMode.Output, OpenAccess.Write)
                '
                For mycnt = 0 To mytextbox.Lines.Count - 1
                    mystring = mytextbox.Lines(mycnt).ToString
                    PrintLine(myWSH, mystring)
                Next mycnt
                '
                FileClose(myWSH)
                '
                Process.Start(acdb_restorePoint_scriptfile)
            Catch ex As Exception
                MsgBox("An Error Occured Creating System Restore Point")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shared bold font set by build_font; the button height and the clean bitmap's size are both
    ''' derived from its Height.
    ''' </summary>
    Public acdb_font As Font
    Public acdb_settings_buttons_height As Integer

    ''' <summary>
    ''' Per-user data folder, which ends in a version segment until rebuild_file_paths trims it. The
    ''' path fields below are initialised in declaration order from this untrimmed value, which is
    ''' why they are all recomputed there.
    ''' </summary>
    Public acappdatapath As String = Application.LocalUserAppDataPath
    Public AC_form1_decryptor As Boolean = False
    Public AC_CFP_decryptor As Boolean = False
    Public AC_form1_programpaths As Boolean = False
    Public AC_CFP_programpaths As Boolean = False
    Public AC_F3_CFP_programpaths As Boolean = False
    Public AC_F3_CFP_decryptor As Boolean = False
    Public AC_URL_CheckForUpdate As String = "www.vendor.example/ac3/ac3filelist.htm"
    Public AC_URL_UpdateDatabase As String = "www.vendor.example/ac3dbcodes.htm"
    Public AC_URL_Upgrade2Pro As String = "https://www.vendor.example/products/atomiccleaner3-pro"
    Public AC_URL_Facebook As String = "https://www.vendor.example/facebook"
    Public AC_URL_Twitter As String = "https://www.vendor.example/twitter"
    ''' <summary>
    ''' Each path here has a twin assignment in rebuild_file_paths; when adding a file, update both
    ''' places.
    ''' </summary>
    Public UpdateDatabaseSaveLocation As String = acappdatapath & "\dbs\"
    Public AC_updateAvailableProgram As Boolean = False
    Public AC_updateAvailableDatabase As Boolean = False
    Public BGW_tempfile As String = acappdatapath & "\BGW.tmp"
    Public BGW_savedatafile As String = acappdatapath & "\BGWdatafile.dat"
    Public BGW_resumesearch As Boolean = False
    Public BGW_myc_drives(0) As DriveInfo
    Public BGW_myc_drives_previous(0) As Object
    Public my_pathname As String = ""
    Public my_filename As String = ""
    Public my_vault As String = acappdatapath & "\vault"
    Public my_vault_datafile As String = my_vault & "\vaultdata.txt"
    Public acdb_cleanerDB As String = acappdatapath & "\ACDB.clr"
    Public acdb_tempfile As String = acappdatapath & "\ACDB.tmp"
    Public acdb_database As String = acappdatapath & "\ACDB.cdb"
    Public acdb_database_bak As String = acappdatapath & "\ACDB.bak"
    Public acdb_userown As String = acappdatapath & "\ACDB.uos"
    Public acdb_installed As String = acappdatapath & "\ACDB.ipi"
    Public acdb_menuitems As String = acappdatapath & "\menuitems.dat"
    Public acdb_menuitems_bak As String = acappdatapath & "\menuitems.bak"
    Public acdb_menuitems_new As String = acappdatapath & "\menuitems_new.dat"
    Public acdb_menuitems_new_help As String = acappdatapath & "\menuitems_newH.dat"
    Public acdb_scriptfile As String = acappdatapath & "\scriptfile.bat"
    Public acdb_scriptfile_log As String = acappdatapath & "\scriptfile.log"
    Public acdb_errorfile_log As String = acappdatapath & "\" & Application.ProductName & "_.log"
    Public acdb_infomessages As String = acappdatapath & "\info_messages.txt"
    Public acdb_FilesSelected As String = acappdatapath & "\logs\FS.dat"
    Public acdb_FilesNonSelected As String = acappdatapath & "\logs\FNS.dat"
    Public acdb_RegSelected As String = acappdatapath & "\logs\RS.dat"
    Public acdb_RegNonSelected As String = acappdatapath & "\logs\RNS.dat"
    Public acdb_SaveLogLocation As String = acappdatapath & "\logs\"
    Public acdb_restorePoint_scriptfile As String = acappdatapath & "\ac3 RestorePoint.vbs"
    '
    Public acdb_registry_path As String = "HKEY_CURRENT_USER\Software\LannoVan\Atomic Cleaner"
    ' Only its length matters: run_decryptor shifts each character of the database by 50 plus it.
    Public Const acdb_key As String = "ac3"
    ''' <summary>
    ''' Back colour of the section header rows on the general settings page and of the per-sub
    ''' header rows.
    ''' </summary>
    Public acdb_graphics_settings_label_backcolor As Color = Color.WhiteSmoke
    ''' <summary>
    ''' Alpha 100 makes the normal text colour semi-transparent; the clean bitmap is drawn in the
    ''' same colour.
    ''' </summary>
    Public acdb_graphics_forecolor_normal As Color = Color.FromArgb(100, 0, 138, 217)
    Public acdb_graphics_forecolor_hover As Color = Color.DodgerBlue
    Public acdb_graphics_forecolor_selected As Color = Color.Black
    Public acdb_graphics_backcolor_normal As Color = Color.White
    Public acdb_graphics_backcolor_hover As Color = Color.LightGray
    Public acdb_graphics_backcolor_selected As Color = Color.DimGray
    ''' <summary>
    ''' Raised by cb_selectAll_value_changed while it forces checkbox changes; sub_menuitem_click
    ''' then leaves the wait cursor in place until Select All finishes.
    ''' </summary>
    Public selectingALL As Boolean = False
    ''' <summary>
    ''' A single space prefixed to every category button title in build_option_buttons.
    ''' </summary>
    Public acdb_general_name_spacer As String = " "
End Module
