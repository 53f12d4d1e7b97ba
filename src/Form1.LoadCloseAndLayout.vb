' Builds Form1's startup state, saves its lists on close, and lays out its controls whenever the
' window is resized. On load, the form sets up the control styles, builds the top banner and sizes
' itself to the screen; that size change raises Resize, which stacks the banner and three panels
' and calls build_topbanner again. Changing each panel's height in turn raises that panel's own
' Resize handler, which places the icons and labels inside it. On closing, the form asks for
' confirmation if needed, signals the background worker to stop, and writes the menu and
' user-location lists to their files. It then waits for the worker to finish and, when the
' registry flag is set, writes a one-time install batch file.
Partial Public Class Form1

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim x As Integer
        Dim i As Integer
        Dim NO_ENTRIES_IN_LOCATION_LIST As Boolean = True
        Dim line_string As String
        Dim answer As MsgBoxResult
        ' The prompt appears only when CanIbeClosed is not True; answering No cancels the close
        ' before anything is saved or the worker is signalled.
        If Not CanIbeClosed = True Then
            answer = MsgBox("This Program Is Currently Completing A Task." & vbNewLine &
                                  "Closing Will Stop Any Unfinished Operations." & vbNewLine &
                                  "Are You Sure You Want To Shutdown The Program",
                                  MsgBoxStyle.YesNo, Application.ProductName)

            If answer = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Setting BGW_cancelRun only asks the worker to stop, and DoEvents pumps messages once
        ' here; the real wait for BGW_Running to clear comes later, after both lists have been
        ' saved.
        If BGW_Running = True Then
            BGW_cancelRun = True
            Application.DoEvents()
        End If

        ' Each control named btnAllF inside the "userown_locations" panel of Panel_Start_Right is
        ' passed to new_item_added_move_away before saving, so the saved lists reflect whatever
        ' that call changes.
        If new_item_added = True Then

            For i = 0 To Panel_Start_Right.Controls.Count - 1
                If TypeOf (Panel_Start_Right.Controls.Item(i)) Is Panel Then
                    If Panel_Start_Right.Controls.Item(i).Name = "userown_locations" Then
                        With CType(Panel_Start_Right.Controls.Item(i), Panel)
                            For x = 0 To .Controls.Count - 1
                                If .Controls.Item(x).Name = "btnAllF" Then
                                    new_item_added_move_away(.Controls.Item(x))
                                End If
                            Next
                        End With
                    End If
                End If
            Next

        End If



        '============================================================================================================================================
        'SAVING MENU ITEMS AND LOCATIONS
        x = FreeFile()
        ' OpenMode.Output truncates acdb_menuitems, so the whole file is rewritten from the two
        ' parallel list boxes on every close.
        FileOpen(x, acdb_menuitems, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
        For i = 0 To CLB_MenuItems.Items.Count - 1
            ' The "USER OWN ITEMS>" entry is never written, but it is still counted in the
            ' LastMenuCount value stored below.
            If CLB_MenuItems.Items.Item(i) = "USER OWN ITEMS>" Then
                Continue For
            End If
            Try
                line_string = CLB_MenuItems.Items.Item(i)
                ' Menu text and location are joined with nothing between them. If CLB_FileLocation
                ' has fewer entries than CLB_MenuItems, the lookup throws and the line ends with
                ' "|Error" instead of a location.
                line_string &= CLB_FileLocation.Items.Item(i)
            Catch ex As Exception
                line_string &= "|Error"
            End Try

            ' Each line starts with a check flag, so a checked item "Temp" at location "X" is
            ' written as "1=TempX", and an unchecked one as "0=TempX".
            If CLB_MenuItems.GetItemCheckState(i) = CheckState.Checked Then
                PrintLine(x, "1=" & line_string)
            Else
                PrintLine(x, "0=" & line_string)
            End If
            NO_ENTRIES_IN_LOCATION_LIST = False

        Next
        FileClose(x)
        Try
            ' The registry write is best-effort: any failure is ignored and closing continues.
            My.Computer.Registry.SetValue(acdb_registry_path, "LastMenuCount", CLB_MenuItems.Items.Count)
        Catch ex As Exception
        End Try

        ' The user-location file gets a fixed five-line header, one line per item, and the check
        ' state appended as a single trailing digit with no separator.
        If CLB_userown.Items.Count > 0 Then
            x = FreeFile()
            FileOpen(x, acdb_userown, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            Dim tempString As String
            PrintLine(x, "----------------------------------------------")
            PrintLine(x, "THIS FILE CONTAINS USER OWN CLEANING LOCATIONS")
            PrintLine(x, "DO NOT ALTER THIS FILE IN ANY WAY")
            PrintLine(x, "----------------------------------------------")
            PrintLine(x, "")
            For i = 0 To CLB_userown.Items.Count - 1
                If CLB_userown.GetItemCheckState(i) = CheckState.Checked Then
                    tempString = CLB_userown.Items.Item(i) & "1"
                    PrintLine(x, tempString)
                Else
                    tempString = CLB_userown.Items.Item(i) & "0"
                    PrintLine(x, tempString)
                End If
            Next
            FileClose(x)
        Else
            Try
                ' With no user locations the file is deleted instead; a missing file or any other
                ' delete error is ignored.
                My.Computer.FileSystem.DeleteFile(acdb_userown)
            Catch ex As Exception
            End Try
        End If
        '============================================================================================================================================

        'Do not leave until background worker has stopped 
        Do Until BGW_Running = False
            ' RunWorkerCompleted saves the stopped search and clears the flag on this thread.
            Application.DoEvents()
        Loop

        ' The value is read as Object with the string "False" as its default, and the late-bound
        ' comparison with True converts a stored "True" or "False" string to Boolean.
        Dim autoupdate As Object = My.Computer.Registry.GetValue(acdb_registry_path & "\loaded", "autoupdate", "False")
        If autoupdate = True Then

            ' The return from Sub inside the next If also skips anything after it, so an existing
            ' install.bat is never rewritten.
            Form7.Close()

            'IF ALREADY PRESENT DONT OVERWRITE IT
            If My.Computer.FileSystem.FileExists(acappdatapath & "\install.bat") Then
                Exit Sub
            Else

                'USE THIS RUN ONCE
                Dim path As String = acappdatapath
                Dim source As String = Application.ExecutablePath

                x = FreeFile()
                ' The batch file loops on deleting the running executable until the file no longer
                ' exists. It then copies ac3setup.exe from acappdatapath over the executable's
                ' path, with both paths in quotes so they can contain spaces.
                FileOpen(x, acappdatapath & "\install.bat", OpenMode.Output, OpenAccess.Write)
                PrintLine(x, ":delac")
                PrintLine(x, "del " & Chr(34) & source & Chr(34))
                PrintLine(x, "If exist " & Chr(34) & source & Chr(34) & " goto delac")
                PrintLine(x, "copy " & Chr(34) & acappdatapath & "\ac3setup.exe" & Chr(34) & " " & Chr(34) & source & Chr(34))
                PrintLine(x, "exit")
                FileClose(x)
            End If
        End If

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The window is three quarters of the working-area width with a 1.75:1 aspect. For
        ' example, a working area 1920 wide gives 1440, which is capped to 925, with a height of
        ' 925/1.75 ≈ 528.6.
        Dim NewW As Double = Screen.PrimaryScreen.WorkingArea.Width / 2 * 1.5
        Dim NewH As Double = NewW / 1.75

        If NewW > 925 Then
            NewW = 925
            NewH = NewW / 1.75
        End If

        If NewH > 530 Then
            NewH = 530
            NewW = NewH * 1.75
        End If

        'ALWAYS DELETE THE REGEDIT ITEMS WHEN PROGRAM IS LOADED
        del_regitemsforopenforms()

        '=========================================================================
        With Panel_Start
            ' Panel_Start fills Panel_Main's client area at the size Panel_Main has now;
            ' Form1_Resize sizes Panel_Main again afterwards.
            .Top = 0
            .Left = 0
            .Width = Panel_Main.ClientRectangle.Width
            .Height = Panel_Main.ClientRectangle.Height
            .Visible = True
            .BorderStyle = BorderStyle.None
        End With

        Panel_Main.BorderStyle = BorderStyle.FixedSingle
        Panel_Start_left.BorderStyle = BorderStyle.None
        Panel_Start_Right.BorderStyle = BorderStyle.None
        Panel_Controls.BorderStyle = BorderStyle.None
        Panel_Control_Links.BorderStyle = BorderStyle.None
        Panel_AC_Finished.BorderStyle = BorderStyle.None
        Panel_AC_Run.BorderStyle = BorderStyle.None

        Label_selected.Text = ""

        With ProgressBar_Loading
            .Value = 0
            .Visible = False
        End With

        With PictureBox_topbanner_holder
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
        End With

        ' This first banner build uses the holder's designer size; the resize triggered by the
        ' size assignments below rebuilds it at the final size.
        build_topbanner()

        With PictureBox_Settings
            .BackgroundImage = My.Resources.settingsnormal
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Hand
            .Tag = "settings"
            .Visible = True
            .Enabled = True
        End With
        With PictureBox_Clean
            .BackgroundImage = My.Resources.fullcleannormal
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Hand
            .Visible = True
            .Enabled = True
        End With
        With PictureBox_Analyse
            .BackgroundImage = My.Resources.fullanalyze
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Hand
            .Visible = True
            .Enabled = True
        End With
        With PictureBox_facebook
            .BackgroundImage = My.Resources.fbLogo
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Hand
            .Visible = True
            .Enabled = True
            .Enabled = True
        End With
        With PictureBox_twitter
            .BackgroundImage = My.Resources.twLogo
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Hand
            .Visible = True
            .Enabled = True
        End With
        With PictureBox_AW
            .BackgroundImage = My.Resources.lannovan
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Hand
            .Visible = True
            .Enabled = True
        End With

        ' S2 to S4 have no image and stay hidden and disabled. The link-panel layout still
        ' reserves positions for them, but only visible icons limit Label_infoT's width.
        With PictureBox_S2
            .BackgroundImage = Nothing
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Default
            .Visible = False
            .Enabled = False

        End With
        With PictureBox_S3
            .BackgroundImage = Nothing
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Default
            .Visible = False
            .Enabled = False

        End With
        With PictureBox_S4
            .BackgroundImage = Nothing
            .BackgroundImageLayout = ImageLayout.Stretch
            .BorderStyle = BorderStyle.None
            .Cursor = Cursors.Default
            .Visible = False
            .Enabled = False

        End With

        With Label_infoB
            .Text = "No Messages."
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
            .Enabled = False
        End With

        With Label_infoT
            .AutoSize = False
            ' With AutoSize off and AutoEllipsis on, long messages are cut with an ellipsis to the
            ' width set by the layout handlers instead of widening the label.
            .AutoEllipsis = True
            .Text = ""
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
        End With

        ' The Double sizes are converted to whole pixels on assignment, and changing the size
        ' raises Form1_Resize, which does the real layout. Top and Left then centre the window in
        ' the primary screen's working area.
        Me.Width = NewW
        Me.Height = NewH
        Me.Top = Screen.PrimaryScreen.WorkingArea.Height / 2 - Me.Height / 2
        Me.Left = Screen.PrimaryScreen.WorkingArea.Width / 2 - Me.Width / 2
        Me.BackColor = Color.White
        Me.Text = Application.ProductName

        BGW_deleteTempFile()

    End Sub

    Public Sub build_topbanner()

        ' The banner is drawn off-screen into a bitmap the size of the holder, so the holder must
        ' have a non-zero width and height here, or the Bitmap constructor throws.
        Dim tempTBOUT As Bitmap = New Bitmap(PictureBox_topbanner_holder.Width, PictureBox_topbanner_holder.Height)
        Dim tempTB As Graphics = Graphics.FromImage(tempTBOUT)
        ' check_if_pro_version runs before ac3_pro_version is read below, both for the header
        ' choice and for the licence label.
        check_if_pro_version()

        tempTB.Clear(Color.Transparent)
        Dim sizeR As Rectangle = New Rectangle(0, 0, My.Resources._1.Width, My.Resources._1.Height)
        Dim destR As Rectangle = New Rectangle(0, 0, tempTBOUT.Width, tempTBOUT.Height)
        ' Layer one: resource _1 is stretched over the whole bitmap as the background.
        tempTB.DrawImage(My.Resources._1, destR, sizeR, GraphicsUnit.Pixel)

        sizeR = New Rectangle(0, 0, My.Resources._33.Width, My.Resources._33.Height)

        ' Layer two: resource _33 is drawn in a square at the left edge whose side equals the
        ' bitmap height; gap is a tenth of that side.
        Dim destR2 As Rectangle = New Rectangle(0, 0, tempTBOUT.Height, tempTBOUT.Height)
        tempTB.DrawImage(My.Resources._33, destR2, sizeR, GraphicsUnit.Pixel)

        Dim NewW As Double
        Dim NewH As Double
        Dim gap As Double = destR2.Width / 10

        ' The header's target box is the width left after the square and two gaps, and the
        ' square's height. For example, a 900x100 banner gives a 100x100 square, a gap of 10, and
        ' a box of 780x100.
        NewW = tempTBOUT.Width - destR2.Width - gap * 2
        NewH = destR2.Height
        Dim ratio As Double
        Dim exW As Double
        Dim exH As Double

        exW = My.Resources.header.Width
        exH = My.Resources.header.Height

        ratio = exW / exH

        ' The width is stepped one pixel at a time until it reaches the target width, then the
        ' height follows the original aspect. A 600x150 header (ratio 4) grows to 780x195 here,
        ' then the height pass below shrinks it to 100 and its width becomes 400.
        If exW > NewW Then
            Do While exW > NewW
                exW -= 1
            Loop
            exH = exW / ratio
        Else
            Do While exW < NewW
                exW += 1
            Loop
            exH = exW / ratio
        End If

        ' A height that still exceeds the square's height is reduced the same way, and the width
        ' is recomputed, so the header always fits inside the box while keeping its aspect.
        If exH > NewH Then
            Do While exH > NewH
                exH -= 1
            Loop
            exW = exH * ratio
        End If


        ' The aspect ratio comes from the header resource even when headerPRO is drawn; only the
        ' source rectangle changes, so headerPRO is scaled into header's proportions.
        If ac3_pro_version = 2 Then
            sizeR = New Rectangle(0, 0, My.Resources.headerPRO.Width, My.Resources.headerPRO.Height)
        Else
            sizeR = New Rectangle(0, 0, My.Resources.header.Width, My.Resources.header.Height)
        End If
        ' The header starts one gap to the right of the square and is centred vertically. In the
        ' 900x100 example it lands at x = 110, y = 0, size 400x100.
        destR = New Rectangle(destR2.Left + destR2.Width + gap, destR2.Height / 2 - exH / 2, exW, exH)

        If ac3_pro_version = 2 Then
            tempTB.DrawImage(My.Resources.headerPRO, destR, sizeR, GraphicsUnit.Pixel)
        Else
            tempTB.DrawImage(My.Resources.header, destR, sizeR, GraphicsUnit.Pixel)
        End If

        tempTB.Dispose()
        With PictureBox_topbanner_holder
            ' The holder owns its background bitmap, so the previous one is disposed before it is
            ' replaced, because this method runs on every resize.
            If .BackgroundImage IsNot Nothing Then .BackgroundImage.Dispose()
            .BackgroundImage = tempTBOUT
            .BackgroundImageLayout = ImageLayout.Stretch
            .Refresh()
        End With
        'LblLicence
        Dim lblfontsize As Single
        Dim lblfont As Font
        Dim lblText As String
        Dim lblnum As Integer = 0

        Try

            ' read the registered date
            Dim x As Date = My.Computer.Registry.GetValue(acdb_registry_path, "Date Pro", Nothing)

            ' create a one year out version
            Dim newdate As Date = New Date(x.Year + 1, x.Month, x.Day)
            newdate = "31-12-2100"
        Catch ex As Exception

        End Try

        ' States 0, 1 and 3 show clickable upsell text at an eighth of the banner height. State 2
        ' shows empty text, a tenth-height font and the default cursor.
        Select Case ac3_pro_version

            'UPSELL -----> UPGRADE TO PRO VERSION <----
            Case 0
                lblText = "Upgrade To PRO Version"
                lblfontsize = PictureBox_topbanner_holder.Height / 8
                lblfont = New Drawing.Font("Courier New", lblfontsize, FontStyle.Bold)
                lblnum = 1
                'FREE TRIAL ACTIVATED <----
            Case 1
                lblText = "Enter PRO Licence Code"
                lblfontsize = PictureBox_topbanner_holder.Height / 8
                lblfont = New Drawing.Font("Courier New", lblfontsize, FontStyle.Bold)
                lblnum = 1

                'LICENCED TO PRO VERSION <----
            Case 2
                lblText = ""


                lblfontsize = PictureBox_topbanner_holder.Height / 10
                lblfont = New Drawing.Font("Courier New", lblfontsize, FontStyle.Bold)
                lblnum = 0
                'FREE TRIAL EXPIRED -----> UPGRADE TO PRO VERSION <----
            Case 3
                lblText = "Your Previous Licence Has Expired - Upgrade To PRO Version"
                lblfontsize = PictureBox_topbanner_holder.Height / 8
                lblfont = New Drawing.Font("Courier New", lblfontsize, FontStyle.Bold)
                lblnum = 1
        End Select

        With LblLicence
            Select Case lblnum
                Case 0
                    .Cursor = Cursors.Default

                Case 1
                    .Cursor = Cursors.Hand

            End Select
            .Text = lblText
            .Font = lblfont
            .Top = 2
            ' Left is computed from the label's width after its new text and font are applied,
            ' keeping it 2 pixels from the banner's right edge.
            .Left = PictureBox_topbanner_holder.Width - .Width - 2
            .BackColor = Color.Transparent
            .BringToFront()
        End With

        With Label_Feedback
            .Top = PictureBox_topbanner_holder.Top + PictureBox_topbanner_holder.Height - .Height - 2
            .Left = PictureBox_topbanner_holder.Width - .Width - 2
            .BackColor = Color.Transparent
            .BringToFront()
            ' Making the picture box the parent lets the transparent back colour show the banner
            ' image behind the label. Its Top matches in both coordinate spaces because
            ' Form1_Resize keeps the holder's Top at 0.
            .Parent = PictureBox_topbanner_holder
        End With


    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Layout is skipped while minimized, when the client area has no usable size for the
        ' banner bitmap.
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If
        ' The form is disabled and messages are pumped while the controls are moved, and enabled
        ' again once layout ends.
        Me.Enabled = False
        Application.DoEvents()

        With PictureBox_topbanner_holder
            .Top = 0
            .Left = 0
            .Width = Me.ClientRectangle.Width - .Left * 2
            ' The client height is split into tenths: 2 for the banner, 6 for Panel_Main, and 1
            ' each for Panel_Controls and Panel_Control_Links, stacked top to bottom. For a client
            ' area 500 high that gives heights of 100, 300, 50 and 50 at tops 0, 100, 400 and 450.
            .Height = Me.ClientRectangle.Height / 10 * 2
            .SendToBack()
        End With

        build_topbanner()

        With Panel_Main
            .Top = PictureBox_topbanner_holder.Top + PictureBox_topbanner_holder.Height
            .Left = 0
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height / 10 * 6
        End With

        With Panel_Controls
            ' Setting this height raises Panel_Controls_Resize, and the next block raises
            ' Panel_Control_Links_Resize, so the inner layouts follow these sizes.
            .Top = Panel_Main.Top + Panel_Main.Height
            .Left = 0
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height / 10 * 1
        End With

        With Panel_Control_Links
            .Top = Panel_Controls.Top + Panel_Controls.Height
            .Left = 0
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height / 10 * 1

        End With
        'corrects button focus therefore moving scroll position
        With Button3
            .Top = Me.Height + 10
            .Select()
        End With

        ' progress bar and above it at the bottom of the label display area
        With ProgressBar_Loading
            ' The progress bar is a tenth of the banner height and sits along the banner's bottom
            ' edge.
            .Height = PictureBox_topbanner_holder.Height / 10
            .Left = Panel_Start_Right.Left
            .Width = Panel_Start_Right.ClientRectangle.Width
            .Top = PictureBox_topbanner_holder.Top + PictureBox_topbanner_holder.Height - .Height
        End With

        Me.Enabled = True

    End Sub

    Private Sub Panel_Controls_Resize(sender As Object, e As EventArgs) Handles Panel_Controls.Resize

        ' Each button gets at most a fifth of the panel width. The margin X is half the space left
        ' by a button two thirds of the panel height, which is a sixth of the height.
        Dim Newbutton_width As Double = Panel_Controls.ClientRectangle.Width / 5
        Dim Newbutton_height As Double = Panel_Controls.ClientRectangle.Height / 1.5
        Dim W As Double = (Panel_Controls.ClientRectangle.Height - Newbutton_height) / 2
        Dim X As Double
        Dim H As Double
        Dim Y As Double
        Dim ratio As Double
        Dim exW As Double
        Dim exH As Double

        X = W

        H = My.Resources.fullanalyze.Height
        Y = My.Resources.fullanalyze.Width
        ratio = Y / H
        ' The height limit is then widened to the full panel height, so only the width target and
        ' the full height bound the button size.
        Newbutton_height = Panel_Controls.ClientRectangle.Height

        ' The size is stepped to the width target and then capped by height, keeping fullanalyze's
        ' aspect. On an 800x60 panel with a 200x100 image, the width becomes 160, the height 80 is
        ' capped to 60, and the width becomes 120.
        If Y > Newbutton_width Then
            Do While Y > Newbutton_width
                Y -= 1
            Loop
            exW = Y
            exH = exW / ratio
        Else
            Do While Y < Newbutton_width
                Y += 1
            Loop
            exW = Y
            exH = exW / ratio
        End If

        If exH > Newbutton_height Then
            Do While exH > Newbutton_height
                exH -= 1
            Loop
            exW = exH * ratio
        End If

        Dim padding As Double = exH / 1.5

        With PictureBox_Settings
            .Width = exW
            .Height = exH
            .Top = (Panel_Controls.ClientRectangle.Height / 2) - exH / 2
            .Left = X

        End With

        ' Clean sits one margin in from the right edge and Analyse one margin to its left. In the
        ' 800x60 example Settings is at 10, Clean at 670 and Analyse at 540, all 120 wide.
        W = (Panel_Controls.ClientRectangle.Width - exW) - X
        With PictureBox_Clean
            .Width = exW
            .Height = exH
            .Top = PictureBox_Settings.Top
            .Left = W
        End With

        W = W + exW + X
        With PictureBox_Analyse
            .Width = exW
            .Height = exH
            .Top = PictureBox_Settings.Top
            .Left = PictureBox_Clean.Left - exW - X
        End With
        W = W + exW + X

        With Label_selected
            .Top = PictureBox_Settings.Top
            .Left = PictureBox_Settings.Left + PictureBox_Settings.Width + X
            ' Label_selected fills the gap between Settings and Analyse with one margin on each
            ' side: 140 to 530 in the example.
            .Width = PictureBox_Analyse.Left - X - .Left
            .Height = PictureBox_Settings.Height

        End With


    End Sub

    Private Sub Panel_Control_Links_Resize(sender As Object, e As EventArgs) Handles Panel_Control_Links.Resize
        Dim Newbutton_width As Double = Panel_Control_Links.ClientRectangle.Width / 5
        Dim Newbutton_height As Double = Panel_Control_Links.ClientRectangle.Height / 1.5
        ' This uses the same fitting as Panel_Controls_Resize with fbLogo's aspect, but keeps the
        ' two-thirds-height cap.
        Dim W As Double = (Panel_Control_Links.ClientRectangle.Height - Newbutton_height) / 2
        Dim X As Double
        Dim H As Double
        Dim Y As Double
        Dim ratio As Double
        Dim exW As Double
        Dim exH As Double

        X = W
        H = My.Resources.fbLogo.Height
        Y = My.Resources.fbLogo.Width
        ratio = Y / H


        If Y > Newbutton_width Then
            Do While Y > Newbutton_width
                Y -= 1
            Loop
            exW = Y
            exH = exW / ratio
        Else
            Do While Y < Newbutton_width
                Y += 1
            Loop
            exW = Y
            exH = exW / ratio
        End If

        If exH > Newbutton_height Then
            Do While exH > Newbutton_height
                exH -= 1
            Loop
            exW = exH * ratio
        End If

        ' Every icon is a square whose side is the fitted height.
        Newbutton_width = exH

        ' Positions come from Panel_Controls' client size, not this panel's; Form1_Resize gives
        ' both panels the same width and height.
        W = (Panel_Controls.ClientRectangle.Width - Newbutton_width) - X
        Dim temp_client_width As Double

        With PictureBox_facebook
            .Width = Newbutton_width
            .Height = Newbutton_width
            .Top = (Panel_Controls.ClientRectangle.Height / 2) - exH / 2
            .Left = W
            If .Visible = True Then
                ' Icons are placed right to left (facebook, twitter, AW, S2, S3, S4), one margin
                ' apart. Each visible icon overwrites temp_client_width, so it ends as the Left of
                ' the leftmost visible icon, or 0 if none is visible.
                temp_client_width = .Left
            End If
        End With

        W = W - Newbutton_width - X

        With PictureBox_twitter
            .Width = Newbutton_width
            .Height = Newbutton_width
            .Top = PictureBox_facebook.Top
            .Left = W
            If .Visible = True Then
                temp_client_width = .Left
            End If
        End With

        W = W - Newbutton_width - X

        With PictureBox_AW
            .Width = Newbutton_width
            .Height = Newbutton_width
            .Top = PictureBox_facebook.Top
            .Left = W
            If .Visible = True Then
                temp_client_width = .Left
            End If
        End With

        W = W - Newbutton_width - X

        With PictureBox_S2
            .Width = Newbutton_width
            .Height = Newbutton_width
            .Top = PictureBox_facebook.Top
            .Left = W
            If .Visible = True Then
                temp_client_width = .Left
            End If
        End With

        W = W - Newbutton_width - X

        With PictureBox_S3
            .Width = Newbutton_width
            .Height = Newbutton_width
            .Top = PictureBox_facebook.Top
            .Left = W
            If .Visible = True Then
                temp_client_width = .Left
            End If
        End With

        W = W - Newbutton_width - X

        With PictureBox_S4
            .Width = Newbutton_width
            .Height = Newbutton_width
            .Top = PictureBox_facebook.Top
            .Left = W
            If .Visible = True Then
                temp_client_width = .Left
            End If
        End With

        W = W - Newbutton_width - X

        ' Label_infoB sits one margin from the left, centred vertically on the icon row.
        With Label_infoB
            .Top = PictureBox_facebook.Top + PictureBox_facebook.Height / 2 - .Height / 2
            .Left = X
        End With

        With Label_infoT
            .Top = Label_infoB.Top
            .Left = Label_infoB.Left + Label_infoB.Width
            .Height = Label_infoB.Height
            ' The expression reduces to temp_client_width − Left − X, so Label_infoT stretches
            ' from Label_infoB up to one margin short of the leftmost visible icon.
            .Width = Panel_Controls.ClientRectangle.Width - (Panel_Controls.ClientRectangle.Width - temp_client_width) - .Left - Label_infoB.Left

        End With

    End Sub

    ''' <summary>
    ''' Redoes Label_infoT's placement whenever Label_infoB changes size, so the message text always
    ''' starts right after it.
    ''' </summary>
    Private Sub Label_infoB_Resize(sender As Object, e As EventArgs) Handles Label_infoB.Resize

        Dim temp As Double
        ' The checks run in the same right-to-left order as the icon layout, so temp ends as the
        ' Left of the leftmost visible icon. If no icon is visible, it stays 0.
        If PictureBox_facebook.Visible = True Then
            temp = PictureBox_facebook.Left
        End If

        If PictureBox_twitter.Visible = True Then
            temp = PictureBox_twitter.Left
        End If

        If PictureBox_AW.Visible = True Then
            temp = PictureBox_AW.Left
        End If

        If PictureBox_S2.Visible = True Then
            temp = PictureBox_S2.Left
        End If

        If PictureBox_S3.Visible = True Then
            temp = PictureBox_S3.Left
        End If

        If PictureBox_S4.Visible = True Then
            temp = PictureBox_S4.Left
        End If

        With Label_infoT
            .Top = Label_infoB.Top
            .Left = Label_infoB.Left + Label_infoB.Width
            .Height = Label_infoB.Height
            ' This uses the same width formula as Panel_Control_Links_Resize, leaving a gap equal
            ' to Label_infoB's left offset before the icons.
            .Width = Panel_Controls.ClientRectangle.Width - (Panel_Controls.ClientRectangle.Width - temp) - .Left - Label_infoB.Left

        End With
    End Sub


End Class
