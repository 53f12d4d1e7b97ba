' Builds a "my computer" view made of one banner panel per drive. Each banner holds a pie of used
' against free space, a large label, a small label and three icon boxes. build_mycomputer resets
' module state and starts Form1.Timer_mycomputer; disposing a hidden sentinel label stops that
' timer again. add_mycomputer_panel draws the drive's pie with drawbackimage, builds the children
' under fixed Name strings, and wires the shared mouse and resize handlers, which find the
' children by those names. The panel Tag holds the visual state (0 normal, 2 selected) that the
' hover, leave, settings and reset routines read and write, and clicks open or raise one Form9 per
' drive through loadform9.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms.ToolTip
Module Module10
    ''' <summary>
    ''' Layout values shared by every panel: mycomputer_panel_resize recomputes them from the
    ''' resizing panel and applies them to that panel in the same call, so they only hold meaning
    ''' during one resize. picCsize is the side of the square icon boxes.
    ''' </summary>
    Dim picCsize As Double
    Dim picBsize As Double
    Dim picBleft As Double
    Dim picBtop As Double
    Dim lblLTop As Double
    Dim lblLleft As Double
    Dim lblLheight As Double
    Dim lblLwidth As Double
    Dim lblSTop As Double
    Dim lblSleft As Double
    Dim lblSheight As Double
    Dim lblSwidth As Double
    ''' <summary>
    ''' Written by add_mycomputer_panel for each panel it builds, so these flags reflect only the
    ''' most recently built panel.
    ''' </summary>
    Dim picCleanVisible As Boolean
    Dim picAnalyseVisable As Boolean
    Dim picSettingsVisable As Boolean
    ''' <summary>
    ''' One pie bitmap per drive index, grown by drawbackimage; build_mycomputer cuts it back to a
    ''' single slot.
    ''' </summary>
    Dim backimage(0) As Bitmap
    ''' <summary>
    ''' Margin in pixels kept between the panel edge and its children on every side during layout.
    ''' </summary>
    Dim picBborderDistance As Integer = 2
    Dim loading_form As Boolean = False

    Public Sub build_mycomputer()
        ' Invisible sentinel label; when it is disposed along with the right-hand panel's
        ' controls, its Disposed handler stops the timer. This ties the timer's life to this view.
        Dim MsgLbl As New Label
        ReDim backimage(0)
        With MsgLbl
            .AutoSize = False
            .Top = 10
            .Left = 10
            .Text = "BGW_myc_stoprun"
            .Visible = False
        End With
        AddHandler MsgLbl.Disposed, AddressOf bgw_myc_lbl_disposed
        Form1.Panel_Start_Right.Controls.Add(MsgLbl)
        ' Cleared before the timer is enabled, because bgw_myc_lbl_disposed sets it to True.
        BGW_myc_stoprun = False
        ReDim BGW_myc_drives_previous(0)
        With Form1.Timer_mycomputer
            .Interval = 10
            .Enabled = True
        End With
    End Sub

    Private Sub bgw_myc_lbl_disposed()
        ' Raises the stop flag and disables the timer so no further ticks run once the sentinel is
        ' gone.
        BGW_myc_stoprun = True
        Form1.Timer_mycomputer.Enabled = False
    End Sub

    ''' <summary>
    ''' Adds one banner to sender's controls collection (late bound). driveno indexes both
    ''' BGW_myc_drives and backimage. AllowPanelClick decides the hand cursor and whether the click
    ''' and MouseDown handlers are attached.
    ''' </summary>
    Public Sub add_mycomputer_panel(ByRef driveno As Integer, ByRef sender As Object, ByRef Banner_top As Double, ByRef Banner_left As Double, ByRef banner_width As Double, ByRef banner_height As Double, ByRef msgL As String, ByRef msgS As String, ByRef clean_button As Boolean, ByRef analyse_button As Boolean, ByRef settings_button As Boolean, ByRef AllowPanelClick As Boolean)
        Dim BannerPanel As New Panel
        Dim BannerClean As New PictureBox
        Dim BannerAnalyse As New PictureBox
        Dim BannerSettings As New PictureBox
        Dim BannerLbl As New Label
        Dim BannerMsg As New Label

        ' Empty messages abort before anything is drawn or added; this also guarantees Len is at
        ' least 1 for the Mid calls below that drop the last character.
        If msgL = "" Then Exit Sub
        If msgS = "" Then Exit Sub
        ' Must run before BannerAnalyse reads backimage(driveno), because it allocates and paints
        ' that slot.
        drawbackimage(driveno)
        With BannerClean
            .Name = "PictureBox Clean"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            Try
                .BackgroundImage = Nothing
            Catch ex As Exception
                .BackgroundImage = Nothing
            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            If AllowPanelClick = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
            If clean_button = True Then
                .Visible = True
                picCleanVisible = True
            Else
                .Visible = False
                picCleanVisible = False
            End If
        End With
        With BannerAnalyse
            .Name = "PictureBox Analyse"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            Try
                ' The drive's pie becomes the analyse box's picture; if the read fails, the box is
                ' left without an image.
                .BackgroundImage = backimage(driveno)
            Catch ex As Exception
            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            If AllowPanelClick = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
            If analyse_button = True Then
                .Visible = True
                picAnalyseVisable = True
            Else
                .Visible = False
                picAnalyseVisable = False
            End If
        End With
        With BannerSettings
            .Name = "PictureBox Settings"
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            Try
                .BackgroundImage = My.Resources.cog_settings
            Catch ex As Exception
            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            If AllowPanelClick = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
            If settings_button = True Then
                .Visible = True
                picSettingsVisable = True
            Else
                .Visible = False
                picSettingsVisable = False
            End If
        End With
        With BannerLbl
            .AutoSize = False
            .AutoEllipsis = True
            .Name = "LabelLarge"
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
            ' Shows msgL without its final character, e.g. "Disk1;" becomes "Disk1".
            .Text = Mid(msgL, 1, Len(msgL) - 1)
            If AllowPanelClick = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
            .Font = acdb_font
            .ForeColor = acdb_graphics_forecolor_normal
            .TextAlign = ContentAlignment.MiddleCenter
        End With
        With BannerMsg
            .AutoSize = False
            .AutoEllipsis = True
            .Name = "LabelSmall"
            .BorderStyle = BorderStyle.None
            .BackColor = Color.Transparent
            .ForeColor = Color.Black
            ' The Tag keeps the full msgS, including the character that Text drops.
            .Tag = msgS
            .Text = Mid(msgS, 1, Len(msgS) - 1)
            .TextAlign = ContentAlignment.TopLeft
            If AllowPanelClick = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
        End With
        ' The Name values set above are the keys that the resize_* routines search for among these
        ' children.
        BannerPanel.Controls.Add(BannerClean)
        BannerPanel.Controls.Add(BannerAnalyse)
        BannerPanel.Controls.Add(BannerSettings)
        BannerPanel.Controls.Add(BannerLbl)
        BannerPanel.Controls.Add(BannerMsg)

        ' The panel and both labels only respond to clicks when AllowPanelClick is set; the clean
        ' box's MouseDown is attached regardless.
        If AllowPanelClick = True Then
            AddHandler BannerPanel.Click, AddressOf mycomputer_panel_mousedown
            AddHandler BannerLbl.Click, AddressOf mycomputer_panel_mousedown
            AddHandler BannerMsg.Click, AddressOf mycomputer_panel_mousedown
        End If
        ' Wired before Width and Height are assigned below, so those assignments trigger the first
        ' layout of the children.
        AddHandler BannerPanel.Resize, AddressOf mycomputer_panel_resize
        AddHandler BannerPanel.MouseMove, AddressOf mycomputer_panel_mousemove
        AddHandler BannerPanel.MouseLeave, AddressOf mycomputer_panel_mouseleave
        AddHandler BannerClean.MouseMove, AddressOf mycomputer_panel_mousemove
        AddHandler BannerClean.MouseLeave, AddressOf mycomputer_panel_mouseleave
        AddHandler BannerClean.MouseDown, AddressOf clean_control_mousedown
        AddHandler BannerAnalyse.MouseMove, AddressOf mycomputer_panel_mousemove
        AddHandler BannerAnalyse.MouseLeave, AddressOf mycomputer_panel_mouseleave
        If AllowPanelClick = True Then
            AddHandler BannerAnalyse.MouseDown, AddressOf analyse_control_mousedown
        End If
        AddHandler BannerSettings.MouseMove, AddressOf mycomputer_panel_mousemove
        AddHandler BannerSettings.MouseLeave, AddressOf mycomputer_panel_mouseleave
        If AllowPanelClick = True Then
            AddHandler BannerSettings.MouseDown, AddressOf settings_control_mousedown
        End If
        AddHandler BannerLbl.MouseMove, AddressOf mycomputer_panel_mousemove
        AddHandler BannerLbl.MouseLeave, AddressOf mycomputer_panel_mouseleave
        AddHandler BannerMsg.MouseMove, AddressOf mycomputer_panel_mousemove
        AddHandler BannerMsg.MouseLeave, AddressOf mycomputer_panel_mouseleave
        With BannerPanel
            ' The drive's Name becomes the panel's name, which the click handlers pass to
            ' loadform9 to build the "drive_" form name.
            .Name = BGW_myc_drives(driveno).Name
            .BackColor = acdb_graphics_backcolor_normal
            .ForeColor = acdb_graphics_forecolor_normal
            .Top = CInt(Banner_top)
            .Left = CInt(Banner_left)
            .Width = CInt(banner_width)
            .Height = CInt(banner_height)
            Try
                .BackgroundImage = acdb_graphic_bmp_normal
            Catch ex As Exception
            End Try
            .BackgroundImageLayout = ImageLayout.Stretch
            If AllowPanelClick = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
            ' Tag 0 is the normal state; hover and leave only repaint panels whose Tag is 0, so a
            ' selected panel (Tag 2) keeps its look.
            .Tag = 0
        End With
        sender.controls.add(BannerPanel)
    End Sub

    ''' <summary>
    ''' Sender is either the panel or one of its direct children, so the state and name are read
    ''' from the panel in both cases. Selected panels are ignored; otherwise the drive's window is
    ''' opened.
    ''' </summary>
    Private Sub mycomputer_panel_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim panelname As String
        If TypeOf (sender) Is Panel Then
            If sender.tag = 2 Then Exit Sub
            panelname = sender.name
        Else
            If sender.parent.tag = 2 Then Exit Sub
            panelname = sender.parent.name
        End If
        loadform9(panelname)
    End Sub

    Private Sub mycomputer_panel_mousemove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If TypeOf (sender) Is Panel Then
            If sender.tag = 0 Then
                ' Tries the hover bitmap first and falls back to the hover colour if setting the
                ' image throws.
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

    Private Sub mycomputer_panel_mouseleave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Mirror of the mousemove handler: restores the normal bitmap, or the normal colour if
        ' that fails, on panels still in state 0.
        If TypeOf (sender) Is Panel Then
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
    ''' Selects the banner: it clears every control in Form1.Panel_Start_left back to normal, then
    ''' paints this panel selected and sets Tag 2. From then on, hover and leave leave it alone, and
    ''' a second press exits early.
    ''' </summary>
    Private Sub settings_control_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim panelname As String
        If TypeOf (sender) Is Panel Then
            If sender.tag = 2 Then Exit Sub
            ' The reset runs before this panel is marked, so the Tag 2 set below is not
            ' overwritten by it.
            mycomputer_panel_reset()
            Try
                sender.BackgroundImage = acdb_graphic_bmp_selected
            Catch ex As Exception
                sender.backcolor = acdb_graphics_backcolor_selected
            End Try
            sender.tag = 2
            panelname = sender.name
        Else
            If sender.parent.tag = 2 Then Exit Sub
            mycomputer_panel_reset()
            Try
                sender.parent.BackgroundImage = acdb_graphic_bmp_selected
            Catch ex As Exception
                sender.parent.backcolor = acdb_graphics_backcolor_selected
            End Try
            sender.parent.tag = 2
            panelname = sender.parent.name
        End If

    End Sub

    ''' <summary>
    ''' Opens the drive window without the selection checks of mycomputer_panel_mousedown.
    ''' </summary>
    Private Sub analyse_control_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim panelname As String
        If TypeOf (sender) Is Panel Then
            panelname = sender.name
        Else
            panelname = sender.parent.name
        End If
        ' When the name's first character equals acdb_general_name_spacer, that many characters
        ' (Len of the spacer) are skipped before the name is used.
        If Mid(panelname, 1, 1) = acdb_general_name_spacer Then
            panelname = Mid(panelname, Len(acdb_general_name_spacer) + 1)
        End If
        loadform9(panelname)

    End Sub

    Private Sub clean_control_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim panelname As String
        If TypeOf (sender) Is Panel Then
            panelname = sender.name
        Else
            panelname = sender.parent.name
        End If
        If Mid(panelname, 1, 1) = acdb_general_name_spacer Then
            panelname = Mid(panelname, Len(acdb_general_name_spacer) + 1)
        End If
    End Sub

    ''' <summary>
    ''' Derives the layout from the client size, stores it in the shared fields, then applies it to
    ''' each child. Example: a 200x40 client with border 2 gives picCsize 36, label left 38, label
    ''' width 200-72-4 = 124. With a font height of 16, the small label's top is 18 and its height
    ''' is 40-4-18 = 18.
    ''' </summary>
    Private Sub mycomputer_panel_resize(ByVal sender As Object, ByVal e As System.EventArgs)
        picCsize = sender.clientrectangle.height - (picBborderDistance * 2)
        lblLTop = picBborderDistance
        lblLleft = picBborderDistance + picCsize
        lblLheight = acdb_font.Height
        lblLwidth = sender.clientrectangle.width - (picCsize * 2) - (picBborderDistance * 2)
        lblSTop = lblLTop + lblLheight
        lblSleft = picBborderDistance + picCsize
        lblSheight = sender.clientrectangle.height - (picBborderDistance * 2) - (lblSTop)
        lblSwidth = lblLwidth
        ' The fields must be computed before these calls, since each resize_* routine only reads
        ' them.
        resize_picC(sender)
        resize_lablL(sender)
        resize_lblS(sender)
        resize_picA(sender)
        resize_picS(sender)
    End Sub
    Private Sub resize_picC(ByVal sender As Object)
        Dim ico As Object
        ' Late-bound loop over every child, matching by Name; the Double fields are converted when
        ' assigned to the Integer bounds.
        For Each ico In sender.controls
            If ico.Name = "PictureBox Clean" Then
                With ico
                    .top = picBborderDistance
                    ' Anchors the clean box to the right edge, e.g. 200-2-36 = 162 in the 200-wide
                    ' example.
                    .left = sender.clientrectangle.width - picBborderDistance - picCsize
                    .width = picCsize
                    .height = picCsize
                End With
            End If
        Next
    End Sub
    Private Sub resize_lablL(ByVal sender As Object)
        Dim ico As Object
        For Each ico In sender.controls
            If ico.Name = "LabelLarge" Then
                With ico
                    .top = lblLTop
                    .left = lblLleft
                    .width = lblLwidth
                    .height = lblLheight
                End With
            End If
        Next
    End Sub
    Private Sub resize_lblS(ByRef sender As Object)
        Dim ico As Object
        For Each ico In sender.controls
            If ico.Name = "LabelSmall" Then
                With ico
                    .top = lblSTop
                    .left = lblSleft
                    .width = lblSwidth
                    .height = lblSheight
                End With
            End If
        Next
    End Sub
    Private Sub resize_picA(ByRef sender As Object)
        Dim ico As Object
        For Each ico In sender.controls
            If ico.Name = "PictureBox Analyse" Then
                ' Places the analyse box in the top-left square, one border distance in from both
                ' edges.
                With ico
                    .top = picBborderDistance
                    .left = picBborderDistance
                    .width = picCsize
                    .height = picCsize
                End With
            End If
        Next
    End Sub
    Private Sub resize_picS(ByRef sender As Object)
        Dim ico As Object
        For Each ico In sender.controls
            If ico.Name = "PictureBox Settings" Then
                ' Uses the same top-left square as the analyse box.
                With ico
                    .top = picBborderDistance
                    .left = picBborderDistance
                    .width = picCsize
                    .height = picCsize
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns every control in Form1.Panel_Start_left to the normal bitmap (or normal colour if
    ''' that throws) and Tag 0.
    ''' </summary>
    Private Sub mycomputer_panel_reset()
        Dim ico As Object
        For Each ico In Form1.Panel_Start_left.Controls
            Try
                ico.backgroundimage = acdb_graphic_bmp_normal
            Catch ex As Exception
                ico.backcolor = acdb_graphics_backcolor_normal
            End Try
            ' Controls named "spacer" are cast to Label and have both images cleared after the
            ' step above, so they end up with no picture; a failed cast is ignored.
            If ico.name = "spacer" Then
                Try
                    With CType(ico, Label)
                        .Image = Nothing
                        .BackgroundImage = Nothing
                    End With
                Catch ex As Exception
                End Try
            End If
            ico.tag = 0
        Next
    End Sub

    ''' <summary>
    ''' Paints a square bitmap whose side is acdb_settings_buttons_height: red for the used share,
    ''' green for the free share, and a blue circle outline. Example: side 40 gives a pie 36 wide at
    ''' (2,2); a drive with 25 free out of 100 gives 75 red and 25 green.
    ''' </summary>
    Private Sub drawbackimage(ByRef driveno As Integer)
        Dim dim1 As Integer
        Dim dim2 As Integer
        Dim color1 As Color
        Dim color2 As Color
        Dim g As Graphics
        Dim grBack_start As Point
        Dim grBack_size As Size
        ' Grows the array so index driveno exists while keeping earlier drives' bitmaps; a smaller
        ' driveno would shrink it and drop higher entries.
        ReDim Preserve backimage(driveno)
        backimage(driveno) = New Bitmap(acdb_settings_buttons_height, acdb_settings_buttons_height)
        g = Graphics.FromImage(backimage(driveno))
        Dim pieWidth As Double
        pieWidth = backimage(driveno).Width - (backimage(driveno).Width / 10)
        ' The pie diameter is 90% of the smaller side of the bitmap.
        If backimage(driveno).Width > backimage(driveno).Height Then pieWidth = backimage(driveno).Height - (backimage(driveno).Height / 10)
        grBack_size = New Size(CInt(pieWidth), CInt(pieWidth))
        Dim startAngle As Integer = 0
        Dim sweepAngle As Integer = 360
        grBack_start = New Point(CInt((backimage(driveno).Width / 2) - (pieWidth / 2)), CInt((backimage(driveno).Height / 2) - (pieWidth / 2)))
        Dim percentFree As Double = -1
        Dim percentUsed As Double = -1
        ' Any failure reading the drive leaves an all-white 0/100 pie. A TotalSize of zero makes
        ' the ratio NaN or infinite, CInt then throws, and the same fallback is used.
        Try
            percentFree = BGW_myc_drives(driveno).AvailableFreeSpace
            percentUsed = BGW_myc_drives(driveno).TotalSize
            ' The used share is rounded by CInt, and the free share is derived from it, so the two
            ' always sum to 100.
            dim1 = CInt(100 - ((percentFree / percentUsed) * 100))
            dim2 = 100 - dim1
            color1 = Color.Red
            color2 = Color.Green
        Catch ex As Exception
            dim1 = 0
            dim2 = 100
            color1 = Color.White
            color2 = Color.White
        End Try
        Dim percents() As Integer = {dim1, dim2}
        Dim colors() As Color = {color1, color2}

        Dim c As Integer
        Dim percent As Integer

        c = 0
        For Each percent In percents
            c += percent
        Next percent
        ' Guards the general pie routine; with the two values above, the sum is always 100.
        If c <> 100 Then
            Throw New ArgumentException(
                "Percentages do not add up to 100.")
        End If
        If percents.Length <> colors.Length Then
            Throw New ArgumentException(
                "There must be the same number of percents " &
                "and colors.")
        End If

        ' Draw the results.
        Dim startAngle2 As Integer = 0

        ' Clears to transparent so the corners outside the circle show the box behind.
        g.Clear(Color.Transparent)
        For i As Integer = 0 To percents.Length - 1
            Using br As New SolidBrush(colors(i))
                ' Percent is converted to degrees, e.g. 75 becomes 270. GDI+ measures angles
                ' clockwise from the positive x axis, so used space starts at three o'clock.
                g.FillPie(br,
                    New Rectangle(grBack_start, grBack_size),
                    startAngle2 * 360 / 100,
                    percents(i) * 360 / 100)
            End Using
            ' Each slice starts where the previous one ended, keeping the running total in
            ' percent.
            startAngle2 += percents(i)
        Next i
        g.DrawArc(Pens.Blue, grBack_start.X, grBack_start.Y, grBack_size.Width, grBack_size.Height, startAngle, sweepAngle)
        ' Only the Graphics is released; the bitmap stays in backimage for the analyse box.
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Keeps at most one window per drive. An open form named "drive_" plus the drive name is
    ''' brought to the front; otherwise a new Form9 is shown with that name and the drive name in
    ''' its Tag. Errors in either step are swallowed.
    ''' </summary>
    Private Sub loadform9(ByRef drivename As String)
        Dim frm As Form
        Dim frmname As String
        frmname = "drive_" & drivename
        Try
            For Each frm In My.Application.OpenForms
                If frm.Name = frmname Then
                    frm.BringToFront()
                    Exit Sub
                End If
            Next
            Try
                frm = New Form9
                With frm
                    .Name = frmname
                    .Tag = drivename
                    .Show()
                End With
            Catch ex As Exception
            End Try
        Catch ex As Exception

        End Try
    End Sub
End Module
