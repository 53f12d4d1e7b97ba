''' <summary>
''' Works out the program's licence state and builds the licence page that shows it.
''' check_if_pro_version reads the "Date Pro", "Licence" and "Check fug" registry values and
''' compares the stored code with the ac3keys resource. The resource is read as one line per
''' calendar slot from 2014-01-01, with 31 day slots per month. The result goes into
''' ac3_pro_version: 0 invalid, 1 awaiting activation, 2 active, 3 expired. build_licence_page draws
''' the right-hand panel for that state using clickable panel buttons, and install_licence looks up
''' a typed code in the same slot grid, stores its date and then calls check_if_pro_version again.
''' </summary>
Module Module7

    Public Sub check_if_pro_version()
        Dim ac3_pro_days_max As Integer = 366
        Dim ac3_expire_day As DateTime = #12/31/2100#

        ac3_pro_days_max = DateDiff(DateInterval.Day, Now.Date, ac3_expire_day)
        ' Starts from 0 so a missing "Date Pro" value, or an exception caught by the outer Try,
        ' reports no licence.
        ac3_pro_version = 0

        Try

            If My.Computer.Registry.GetValue(acdb_registry_path, "Date Pro", Nothing) <> Nothing Then

                Dim temp_licence As String = My.Computer.Registry.GetValue(acdb_registry_path, "Licence", Nothing)
                Dim check_expire As Boolean = My.Computer.Registry.GetValue(acdb_registry_path, "Check fug", False)
                Dim start_year As Integer = 2014
                Dim start_month As Integer = 1
                Dim start_day As Integer = 1
                Dim calc_date As Date
                Dim temp_date As Date
                Dim counter2 As Integer

                Dim count1 As Integer
                Dim tb1 As New TextBox

                ' Each line of the resource is one date slot. The slot index for a date is
                ' ((year-2014)*12 + (month-1))*31 + (day-1); for example 2014-02-03 is
                ' (0*12+1)*31+2 = 33.
                tb1.Text = My.Resources.ac3keys

                's start with a pro version licence we have just entered
                ac3_pro_version = 1 'pro (waiting activation)
                Try
                    ' If "Date Pro" does not parse as a date, the method leaves with state 1
                    ' already set.
                    calc_date = CDate(My.Computer.Registry.GetValue(acdb_registry_path, "Date Pro", Nothing))
                    ' The search below starts one day before the stored date so that the day
                    ' before, the day itself and the day after are all tried.
                    temp_date = calc_date.AddDays(-1)
                Catch ex As Exception
                    Exit Sub
                End Try

                'on entering a licence or first startup
                'calc_date = licence code entered date

                If check_expire = True Then
                    ac3_pro_days_max = 366
                End If


                'checks how many days the licence code has passed since entering
                ac3_pro_version_days = DateDiff(DateInterval.Day, calc_date, Now.Date)

                'within the days
                If ac3_pro_version_days > -1 And ac3_pro_version_days < ac3_pro_days_max Then
                Else
                    If ac3_pro_version_days < 380 Then 'expired
                        ac3_pro_version = 3
                    Else 'invalid
                        ac3_pro_version = 0
                    End If
                    Exit Sub
                End If

                ' count1 = 0, 1, 2 checks temp_date, temp_date+1 and temp_date+2, which are the
                ' day before, the day of and the day after the stored date.
                For count1 = 0 To 2
                    calc_date = temp_date.AddDays(count1)
                    start_year = 2014
                    start_month = 1
                    start_day = 1
                    counter2 = 0

                    ' Walks every year, month and day slot, including impossible days such as 31
                    ' February, so counter2 stays in step with the resource's 31-slot months. A
                    ' date outside 2014 to 2099 is never reached and cannot match.
                    Do Until start_year > 2099

                        Do Until start_month > 12

                            Do Until start_day > 31

                                If calc_date.Year = start_year Then
                                    If calc_date.Month = start_month Then
                                        If calc_date.Day = start_day Then
                                            ' counter2 is the resource line for this slot. An
                                            ' index past the resource's last line throws, and the
                                            ' outer Catch absorbs it.
                                            Dim tempx As String = tb1.Lines(counter2)
                                            ' A line containing ">" keeps only the text after its
                                            ' first ">".
                                            If InStr(tempx, ">", CompareMethod.Text) <> 0 Then 'a change of code
                                                tempx = Mid(tempx, InStr(tempx, ">", CompareMethod.Text) + 1)
                                            End If
                                            tempx = Trim(tempx)
                                            If temp_licence = tempx Then
                                                ' The day count is taken again from the matched slot
                                                ' date, which can differ by one day from the stored
                                                ' date.
                                                ac3_pro_version_days = DateDiff(DateInterval.Day, calc_date, Now.Date)
                                                If check_expire = True Then
                                                    'within the days
                                                    If ac3_pro_version_days > -1 And ac3_pro_version_days < ac3_pro_days_max Then
                                                        ac3_pro_version = 2
                                                        Exit Sub
                                                    Else
                                                        ac3_pro_version = 0
                                                    End If
                                                End If
                                                ac3_pro_version = 2
                                            Else

                                            End If
                                            ' Continue For applies to the enclosing For count1, so
                                            ' once the slot for a date is found the three Do loops
                                            ' stop and the next offset is tried, whether or not
                                            ' the code matched.
                                            Continue For
                                        End If
                                    End If
                                End If

                                start_day = start_day + 1
                                counter2 += 1
                            Loop

                            start_day = 1
                            start_month += 1

                        Loop

                        start_day = 1
                        start_month = 1
                        start_year += 1

                    Loop
                Next


                ' Only reached after all three offsets have been searched without an earlier Exit
                ' Sub.
                tb1.Dispose()


            End If


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Clears the right-hand panel and builds the content for the current ac3_pro_version. The
    ''' controls are stacked top to bottom: each one advances yPos by its height plus an 8-pixel
    ''' gap.
    ''' </summary>
    Public Sub build_licence_page()

        Dim yPos As Double
        Dim xPos As Double
        Dim tbl1 As New TextBox
        Dim tbl2 As New TextBox
        Dim pb1 As New ProgressBar
        Dim msg As String

        Dim tempdate1 As DateTime
        Dim tempdate2 As DateTime

        yPos = 8
        xPos = 8

        Form1.build_topbanner()

        ' tempdate2 is exactly one year after the stored date and is shown as the expiry date. If
        ' "Date Pro" is missing or unreadable, both dates stay at their default values.
        Try
            tempdate1 = My.Computer.Registry.GetValue(acdb_registry_path, "Date Pro", Nothing)
            tempdate2 = New DateTime(tempdate1.Year + 1, tempdate1.Month, tempdate1.Day)
        Catch ex As Exception

        End Try

        Form1_Panel_Start_Right_Controls_Clear()

        Select Case ac3_pro_version

            Case 0, 3 'expired licence



                msg = "...UPGRADE TO atomiccleaner3 PRO..." & vbCrLf & vbCrLf
                msg = msg & "By upgrading to atomiccleaner3 PRO you will recieve a lifetime licence." & vbCrLf
                msg = msg & "By upgrading you will have access to additional features Not available in the FREE version." & vbCrLf
                msg = msg & "By upgrading you will be helping with the future development of the program." & vbCrLf

                'textblock 
                With tbl1
                    .Top = yPos
                    .Left = xPos
                    .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                    .Height = Form1.Panel_Start_Right.ClientRectangle.Height / 2
                    .Multiline = True
                    .Text = msg
                    .ScrollBars = ScrollBars.Both
                    .ReadOnly = True
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                End With
                Form1.Panel_Start_Right.Controls.Add(tbl1)

                ' Example: with a 400-pixel-high panel the text box is 200 high, so the next
                ' control starts at 8 + 200 + 8 = 216.
                yPos = yPos + tbl1.Height + xPos

                'pro upgrade button
                With Form1
                    ' The label texts passed here end in ">". build_licence_button removes that
                    ' last character for display but keeps it in the panel name that
                    ' licence_panel_control_mousedown compares against.
                    build_licence_button(.Panel_Start_Right, yPos, xPos, "Upgrade to atomiccleaner3 PRO.>", "By upgrading you will recieve a lifetime licence, have access to additional feature's and help with future development.>")
                End With
                yPos = yPos + acdb_settings_buttons_height + xPos

                'reinstall pro version

                With Form1

                    build_licence_button(.Panel_Start_Right, yPos, xPos, "Reinstall atomiccleaner3 PRO Licence.>", "Enter your Licence Code if you have previously paid for atomiccleaner3 PRO.>")

                End With
                yPos = yPos + acdb_settings_buttons_height + xPos


            Case 1 'enter licence code

                msg = "...COMPLETE YOUR UPGRADE TO atomiccleaner3 PRO..." & vbCrLf & vbCrLf
                msg = msg & "Enter your atomiccleaner3 PRO Licence code into the box below." & vbCrLf
                msg = msg & "Enter the Licence exactly as recieved" & vbCrLf & vbCrLf
                msg = msg & "Click [COMPLETE UPGRADE] to finish upgrade." & vbCrLf & vbCrLf
                msg = msg & "If you need to revisit our website to purchase a atomiccleaner3 PRO Licence use the button below [ Upgrade to atomiccleaner3 PRO ]"

                'textblock 
                With tbl1
                    .Top = yPos
                    .Left = xPos
                    .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                    .Height = Form1.Panel_Start_Right.ClientRectangle.Height / 2
                    .Multiline = True
                    .Text = msg
                    .ScrollBars = ScrollBars.Both
                    .ReadOnly = True
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                End With
                Form1.Panel_Start_Right.Controls.Add(tbl1)

                yPos = yPos + tbl1.Height + xPos

                With tbl2
                    ' install_licence finds this box by the name "TBLicence". Its placeholder text
                    ' is also checked there, so the two strings must stay the same.
                    .Name = "TBLicence"
                    .Top = yPos
                    .Left = xPos
                    .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                    .Text = "Enter your atomiccleaner3 PRO Licence code here"
                    .SelectAll()
                End With
                Form1.Panel_Start_Right.Controls.Add(tbl2)
                ' Entering the box clears its text, which removes the placeholder before the user
                ' types.
                AddHandler tbl2.Enter, AddressOf TBlicence_Enter
                yPos = yPos + tbl2.Height + xPos

                With Form1

                    build_licence_button(.Panel_Start_Right, yPos, xPos, "COMPLETE UPGRADE.>", "Enter your Licence Code if you have previously paid for atomiccleaner3 PRO.>")

                End With
                yPos = yPos + acdb_settings_buttons_height + xPos

                With pb1
                    ' install_licence finds this bar by the name "pbLicence" and uses it to show
                    ' search progress.
                    .Name = "pbLicence"
                    .Top = yPos
                    .Left = xPos
                    .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                    .Height = 10
                    .Style = ProgressBarStyle.Continuous
                End With
                Form1.Panel_Start_Right.Controls.Add(pb1)
                yPos = yPos + pb1.Height + xPos

                With Form1

                    build_licence_button(.Panel_Start_Right, yPos, xPos, "Upgrade to atomiccleaner3 PRO.>", "By upgrading you will recieve a lifetime licence, have access to additional feature's and help with future development. Revisit our website to purchase code.>")

                End With
                yPos = yPos + acdb_settings_buttons_height + xPos


            Case 2 'valid licence

                msg = "...LICENCE DETAILS atomiccleaner3 PRO..." & vbCrLf & vbCrLf
                msg = msg & "Thank You for Upgrading to atomiccleaner3 PRO Version" & vbCrLf & vbCrLf
                msg = msg & "Your Current Licence" & vbCrLf & vbCrLf

                ' A true "Check fug" shows the date one year after "Date Pro"; any other value
                ' shows a lifetime licence.
                Dim temp_check = My.Computer.Registry.GetValue(acdb_registry_path, "Check fug", False)

                If temp_check = True Then
                    msg = msg & "Date Of Expiry      :  " & tempdate2.ToLongDateString() & vbCrLf
                Else
                    msg = msg & "Date Of Expiry      :  Lifetime Licence" & vbCrLf
                End If

                'textblock 
                With tbl1
                    .Top = yPos
                    .Left = xPos
                    .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                    ' Fills the panel height less twice the top offset, since this page has
                    ' nothing stacked below the text.
                    .Height = Form1.Panel_Start_Right.ClientRectangle.Height - .Top * 2
                    .Multiline = True
                    .Text = msg
                    .ScrollBars = ScrollBars.Both
                    .ReadOnly = True
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                End With
                Form1.Panel_Start_Right.Controls.Add(tbl1)

                yPos = yPos + tbl1.Height + xPos

        End Select

    End Sub

    ''' <summary>
    ''' Label layout values shared by all licence buttons. licence_panel_control_resize sets them
    ''' just before resize_lablL and resize_lblS read them.
    ''' </summary>
    Private lblLTop As Double
    Private lblLleft As Double
    Private lblLheight As Double
    Private lblLwidth As Double
    Private lblSTop As Double
    Private lblSleft As Double
    Private lblSheight As Double
    Private lblSwidth As Double


    ''' <summary>
    ''' Gap in pixels between the panel's edge and its labels.
    ''' </summary>
    Private picBborderDistance As Integer = 2

    ''' <summary>
    ''' Builds one clickable button: a panel holding a title label and a description label. The
    ''' panel's Name is the full msgL text, and its Tag value 0 marks it as clickable and hoverable.
    ''' A Tag of 2 disables both.
    ''' </summary>
    Private Sub build_licence_button(ByRef sender As Object, ByRef top As Integer, ByRef left As Integer, ByRef msgL As String, ByRef msgS As String)

        Dim pnl1 As New Panel
        Dim lblLarger As New Label
        Dim lblSmaller As New Label

        ' An empty text would give Len - 1 = -1 in the Mid calls below, so the method returns
        ' before building anything.
        If msgL = "" Then Exit Sub
        If msgS = "" Then Exit Sub

        With lblLarger

            .AutoSize = False
            .AutoEllipsis = True
            .Name = "LabelLarge"
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
            ' Drops the last character, which is the trailing ">" in every caller's text.
            .Text = Mid(msgL, 1, Len(msgL) - 1)
            .Cursor = Cursors.Hand
            .Font = acdb_font
            .ForeColor = acdb_graphics_forecolor_normal
            .TextAlign = ContentAlignment.MiddleCenter

        End With

        With lblSmaller

            .AutoSize = False
            .AutoEllipsis = True
            .Name = "LabelSmall"
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
            .ForeColor = Color.Black
            .Tag = msgS
            .Text = Mid(msgS, 1, Len(msgS) - 1)
            .TextAlign = ContentAlignment.TopLeft
            .Cursor = Cursors.Hand

        End With

        pnl1.Controls.Add(lblLarger)
        pnl1.Controls.Add(lblSmaller)

        ' Clicks on either label are sent to the same handler, which then uses the parent panel's
        ' Name and Tag.
        AddHandler pnl1.Click, AddressOf licence_panel_control_mousedown

        AddHandler lblLarger.Click, AddressOf licence_panel_control_mousedown

        AddHandler lblSmaller.Click, AddressOf licence_panel_control_mousedown

        ' Because the handlers are attached before Width and Height are set below, setting them
        ' raises Resize, which lays out the two labels.
        AddHandler pnl1.Resize, AddressOf licence_panel_control_resize
        AddHandler pnl1.MouseMove, AddressOf licence_panel_control_mousemove
        AddHandler pnl1.MouseLeave, AddressOf licence_panel_control_mouseleave
        AddHandler lblLarger.MouseMove, AddressOf licence_panel_control_mousemove
        AddHandler lblLarger.MouseLeave, AddressOf licence_panel_control_mouseleave
        AddHandler lblSmaller.MouseMove, AddressOf licence_panel_control_mousemove
        AddHandler lblSmaller.MouseLeave, AddressOf licence_panel_control_mouseleave

        With pnl1
            .Name = msgL
            .BackColor = acdb_graphics_backcolor_normal
            .ForeColor = acdb_graphics_forecolor_normal
            .Top = top
            .Left = left
            ' Width is the parent's client width less the left offset on both sides, which centres
            ' the button.
            .Width = sender.clientrectangle.width - .Left * 2
            .Height = acdb_settings_buttons_height
            Try
                .BackgroundImage = acdb_graphic_bmp_normal
            Catch ex As Exception
            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            .Cursor = Cursors.Hand
            .Tag = 0
        End With
        sender.controls.add(pnl1)

    End Sub

    ''' <summary>
    ''' Works out which button was clicked from the panel's Name (or the clicked label's parent
    ''' panel) and compares it with each button text, ignoring case.
    ''' </summary>
    Private Sub licence_panel_control_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim temp_string As String

        If TypeOf sender Is Panel Then
            If sender.tag = 2 Then Exit Sub
            temp_string = sender.name
        Else
            If sender.Parent.tag = 2 Then Exit Sub
            temp_string = sender.Parent.name
        End If

        If UCase(temp_string) = UCase("Upgrade to atomiccleaner3 PRO.>") Then
            ' Opens the upgrade page, then records today as "Date Pro" so that
            ' check_if_pro_version sees a start date.
            Process.Start(AC_URL_Upgrade2Pro)
            My.Computer.Registry.SetValue(acdb_registry_path, "Date Pro", Now.ToShortDateString)
            build_licence_page()
        ElseIf UCase(temp_string) = UCase("Reinstall atomiccleaner3 PRO Licence.>") Then
            My.Computer.Registry.SetValue(acdb_registry_path, "Date Pro", Now.ToShortDateString)
            build_licence_page()

        ElseIf UCase(temp_string) = UCase("COMPLETE UPGRADE.>") Then
            ' Only the "COMPLETE UPGRADE" button leads to install_licence; the other two buttons
            ' write "Date Pro" and redraw the page.
            install_licence()
        Else

        End If

    End Sub

    ''' <summary>
    ''' Looks for the typed code in the resource, slot by slot, starting from 2014-01-01. When it
    ''' matches, it stores that slot's date and the code, re-runs check_if_pro_version and acts on
    ''' the result. Any other ending flashes the entry box.
    ''' </summary>
    Private Sub install_licence()

        Dim in_licence As String = ""
        Dim ar_year As Integer
        Dim ar_month As Integer
        Dim text_temp As String
        Dim tb1 As New TextBox
        Dim start_year As Integer = 2014
        Dim start_month As Integer = 1
        Dim start_day As Integer = 0
        Dim calc_date As DateTime = New DateTime(2014, 1, 1)
        Dim calc_date2 As DateTime
        ' Days from 2014-01-01 to now, used as the denominator for the progress percentage.
        Dim elapsedDays As Double = DateDiff(DateInterval.Day, calc_date, Now())
        Dim elapsedDaysDone As Double = 0
        Dim tbSender As TextBox
        Dim pbSender As ProgressBar

        ' Finds the entry box and progress bar by the names given to them in build_licence_page.
        For Each Ctrl As Control In Form1.Panel_Start_Right.Controls
            If Ctrl.Name = "TBLicence" Then
                in_licence = Trim(Ctrl.Text)
                tbSender = Ctrl
            End If
            If Ctrl.Name = "pbLicence" Then
                pbSender = Ctrl
            End If
        Next

        ' An empty entry or the untouched placeholder counts as no code and goes straight to the
        ' flashing prompt.
        If in_licence = "" Then GoTo flash_licence_box
        If in_licence = "Enter your atomiccleaner3 PRO Licence code here" Then GoTo flash_licence_box

        tb1.Text = My.Resources.ac3keys

        For ar_year = 0 To tb1.Lines.Count - 1

            ' Moves to the next slot, with 31 day slots per month and 12 months per year, matching
            ' the index used in check_if_pro_version. The first pass moves start_day from 0 to 1,
            ' which is 2014-01-01.
            start_day += 1
            If start_day >= 32 Then
                start_day = 1
                start_month += 1
                If start_month >= 13 Then
                    start_month = 1
                    start_year += 1
                Else
                End If
            End If

            ' Slots that are not real dates, such as 30 February, fall back to 2014-01-01 so the
            ' loop keeps in step with the resource lines.
            Try
                calc_date2 = New DateTime(start_year, start_month, start_day)
            Catch ex As Exception
                calc_date2 = New DateTime(2014, 1, 1)
            End Try

            ' Stops the search once the slot date is more than a week after today.
            If DateDiff(DateInterval.Day, Now(), calc_date2) > 7 Then
                Exit For
            End If

            'set progressbar
            Try
                elapsedDaysDone += 1
                With pbSender
                    .Value = elapsedDaysDone / elapsedDays * 100
                    .Refresh()
                End With
            Catch ex As Exception

            End Try

            'check licence code is present in database
            text_temp = UCase(tb1.Lines(ar_year))
            If InStr(text_temp, ">", CompareMethod.Text) <> 0 Then 'a change of code
                text_temp = Mid(text_temp, InStr(text_temp, ">", CompareMethod.Text) + 1)
            End If
            text_temp = Trim(text_temp)

            ' Both sides are upper-cased, so the typed code matches regardless of case.
            If UCase(text_temp) = UCase(in_licence) Then
                'we have a code
                Try
                    With pbSender
                        .Style = ProgressBarStyle.Continuous
                        .Value = 100
                        .Refresh()
                    End With
                Catch ex As Exception

                End Try
                ' The matched slot's date, not today, becomes "Date Pro". check_if_pro_version
                ' then measures the licence age from that date.
                My.Computer.Registry.SetValue(acdb_registry_path, "Date Pro", calc_date2)
                My.Computer.Registry.SetValue(acdb_registry_path, "Licence", in_licence)

                check_if_pro_version()

                Select Case ac3_pro_version

                    Case 0 'invalid licence
                        MsgBox("Entered Licence Code Is Not Valid", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                        GoTo flash_licence_box

                    Case 1 'start pro
                        ' State 1 means the stored code was not confirmed around the stored date,
                        ' so the search goes on to later slots.
                        Continue For

                    Case 2 'pro version active
                        ' Clears "Check fug" so the licence is shown and checked as a lifetime
                        ' licence.
                        My.Computer.Registry.SetValue(acdb_registry_path, "Check fug", False)
                        build_licence_page()
                        Exit Sub

                    Case 3 'expired
                        MsgBox("Entered Licence Code Has Expired", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                        GoTo flash_licence_box

                End Select


            Else

            End If

        Next

' Reached after bad input, an invalid or expired result, or a search that ends without a match. It
' resets the placeholder and flashes the text black and red six times.
flash_licence_box:
        tbSender.Text = "Enter your atomiccleaner3 PRO Licence code here"

        For ar_month = 0 To 5
            With tbSender
                .ForeColor = Color.Black
                .Refresh()
                ' Each cycle pauses 400 ms, so the flashing blocks the UI for about 2.4 seconds.
                Threading.Thread.Sleep(200)
                .ForeColor = Color.Red
                .Refresh()
                Threading.Thread.Sleep(200)
            End With

        Next

        ' Moves focus away from the entry box, so the next time it gets focus TBlicence_Enter
        ' clears the placeholder.
        Form1.Button3.Select()

    End Sub

    ''' <summary>
    ''' Shows the hover image on a button panel whose Tag is 0. If setting the image throws, the
    ''' hover back colour is used instead. For a label, its parent panel is changed.
    ''' </summary>
    Private Sub licence_panel_control_mousemove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If TypeOf sender Is Panel Then
            If sender.tag = 0 Then
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_hover
                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_hover
                End Try
            Else
            End If
        Else
            If sender.parent.tag = 0 Then
                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_hover
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_hover
                End Try
            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' Puts back the normal image, or the normal colour if setting the image throws, on a Tag 0
    ''' panel or on the label's parent panel.
    ''' </summary>
    Private Sub licence_panel_control_mouseleave(ByVal sender As Object, ByVal e As System.EventArgs)

        If TypeOf sender Is Panel Then
            If sender.tag = 0 Then
                Try
                    sender.BackgroundImage = acdb_graphic_bmp_normal
                Catch ex As Exception
                    sender.backcolor = acdb_graphics_backcolor_normal
                End Try
            Else
            End If
        Else
            If sender.parent.tag = 0 Then
                Try
                    sender.parent.BackgroundImage = acdb_graphic_bmp_normal
                Catch ex As Exception
                    sender.parent.backcolor = acdb_graphics_backcolor_normal
                End Try
            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the box each time it gets focus, which removes the placeholder and also any code
    ''' typed earlier.
    ''' </summary>
    Private Sub TBlicence_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.text = ""
        sender.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Lays out the title label along the top and the description label in the space below it.
    ''' Example: a 300x60 client area with a 16-pixel font gives a title at (2,2) sized 296x16 and a
    ''' description at (2,18) sized 296x38.
    ''' </summary>
    Private Sub licence_panel_control_resize(ByVal sender As Object, ByVal e As System.EventArgs)

        lblLTop = picBborderDistance
        lblLleft = picBborderDistance
        lblLheight = acdb_font.Height
        lblLwidth = sender.clientrectangle.width - picBborderDistance * 2
        lblSTop = lblLTop + lblLheight
        lblSleft = picBborderDistance
        lblSheight = sender.clientrectangle.height - (picBborderDistance * 2) - lblSTop
        lblSwidth = lblLwidth


        resize_lablL(sender)
        resize_lblS(sender)

    End Sub

    ''' <summary>
    ''' Applies the shared title-label layout to any child control named "LabelLarge".
    ''' </summary>
    Private Sub resize_lablL(sender As Object)

        For Each kp2 As Object In sender.controls
            If kp2.name = "LabelLarge" Then
                With kp2
                    .top = lblLTop
                    .left = lblLleft
                    .width = lblLwidth
                    .height = lblLheight
                End With
            End If
        Next

    End Sub

    ''' <summary>
    ''' Applies the shared description-label layout to any child control named "LabelSmall".
    ''' </summary>
    Private Sub resize_lblS(ByRef sender As Object)

        For Each kp2 As Object In sender.controls
            If kp2.name = "LabelSmall" Then
                With kp2
                    .top = lblSTop
                    .left = lblSleft
                    .width = lblSwidth
                    .height = lblSheight
                End With
            End If
        Next

    End Sub

End Module
