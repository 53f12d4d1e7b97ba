''' <summary>
''' Builds two kinds of content for the right-hand panel of Form1: a paged help viewer, and a
''' stacked list of colour-coded info messages read from text files. For help, BuildHelpScreenOrder
''' fills two parallel arrays with each page's type, image and text, and it must run before
''' BuildHelpScreen. BuildHelpScreen creates the viewer controls; after that, the Previous and Next
''' handlers move the shared page index and redraw the page by finding sibling controls by Name. For
''' messages, build_info_pages and the two history loaders parse each line into colours and text and
''' hand it to build_info_panel, which stacks a panel and advances the shared
''' info_panel_next_panel_top. Clicks on those panels are routed by their Tag in
''' info_panel_mousedown, which can load further history or close the list.
''' </summary>
Module Module6
    ''' <summary>
    ''' Running Y position, in pixels inside Panel_Start_Right, for the next message panel.
    ''' build_info_panel adds the new panel's height plus 2 after every add. Callers reset it to 2
    ''' at the start of a list, add 15 before a link or header to leave a gap, and subtract 2 before
    ''' a title line so it sits flush against the line above.
    ''' </summary>
    Public info_panel_next_panel_top As Double
    ''' <summary>
    ''' Index of the help page on show. It is shared by BuildHelpScreen, the Previous and Next
    ''' handlers, the placeholder resize handler and the new-window button, which hands it to Form2.
    ''' The Previous and Next handlers keep it within 0 to 11 only by hiding their own button at
    ''' each end.
    ''' </summary>
    Dim help_index_number As Integer
    '[Instructions - Order of Help Screens]
    Public help_infotype(11)
    ''' <summary>
    ''' Row N of help_infolist belongs to page N of help_infotype; both run 0 to 11 and are declared
    ''' without a type, so they hold Object. Column 0 holds the page image and column 1 its text.
    ''' The type string decides which column is read, so "pic" rows leave column 1 Nothing and
    ''' "text" rows leave column 0 Nothing.
    ''' </summary>
    Public help_infolist(11, 1)

    ''' <summary>
    ''' Must run before BuildHelpScreen or any page redraw, since all drawing reads these arrays by
    ''' help_index_number. The page order here is the order Next and Previous walk through. Adding a
    ''' page means raising both array bounds, because the Next handler's end test uses
    ''' help_infotype.Count.
    ''' </summary>
    Sub BuildHelpScreenOrder()
        ' Welcome Screen0
        help_infotype(0) = "pic"
        help_infolist(0, 0) = My.Resources.ac3_welcome
        help_infolist(0, 1) = Nothing

        ' How To Use Screen 1
        help_infotype(1) = "text"
        help_infolist(1, 0) = Nothing
        help_infolist(1, 1) = My.Resources.Help_Welcome

        ' Toolbar 2
        help_infotype(2) = "PICtext"
        ' Mixed case is harmless here: every reader compares the type through UCase, so "PICtext"
        ' is laid out as "pictext".
        help_infolist(2, 0) = My.Resources.Help_image1
        help_infolist(2, 1) = My.Resources.Help_HowTo_1

        ' Clean Button 3
        help_infotype(3) = "pictext"
        help_infolist(3, 0) = My.Resources.cleanbutton
        help_infolist(3, 1) = My.Resources.Help_ButtonClean

        ' Analyse Button 4
        help_infotype(4) = "pictext"
        help_infolist(4, 0) = My.Resources.mag
        help_infolist(4, 1) = My.Resources.Help_ButtonMag

        ' Settings Button 5
        help_infotype(5) = "pictext"
        help_infolist(5, 0) = My.Resources.settingsnormal
        help_infolist(5, 1) = My.Resources.Help_ButtonSettings

        ' Settings Screen 6
        help_infotype(6) = "text"
        help_infolist(6, 0) = Nothing
        help_infolist(6, 1) = My.Resources.Help_SettingMain

        ' Analyse Running 7
        help_infotype(7) = "pictext"
        help_infolist(7, 0) = My.Resources.fullanalyze
        help_infolist(7, 1) = My.Resources.Help_ButtonAnalyse

        ' Clean Running 8
        help_infotype(8) = "pictext"
        help_infolist(8, 0) = My.Resources.fullcleannormal
        ' Reuses the text resource of the Clean Button page, so editing that resource changes both
        ' pages.
        help_infolist(8, 1) = My.Resources.Help_ButtonClean

        ' During run 9
        help_infotype(9) = "pictext"
        help_infolist(9, 0) = My.Resources.Help_image3
        help_infolist(9, 1) = My.Resources.Help_DuringRun

        ' Clean after run 10
        help_infotype(10) = "pictext"
        help_infolist(10, 0) = My.Resources.Help_image4
        help_infolist(10, 1) = My.Resources.Help_AfterRun

        ' terms and conditions 11
        help_infotype(11) = "text"
        help_infolist(11, 0) = Nothing
        help_infolist(11, 1) = My.Resources.Help_Agreement


    End Sub

    ''' <summary>
    ''' Clears the right panel and builds a fresh viewer: a display picture, a read-only text box,
    ''' an invisible layout placeholder and three buttons, all direct children of HelpPanel. The
    ''' handlers later find these controls only through sender.Parent.Controls by Name, so the names
    ''' and this single level of nesting must stay as they are. The wait cursor is shown for the
    ''' whole build and restored at the end.
    ''' </summary>
    Sub BuildHelpScreen()
        Dim HelpDisplay As New PictureBox
        Dim HelpPrevious As New PictureBox
        Dim HelpNext As New PictureBox
        Dim HelpNewWindow As New PictureBox
        Dim HelpTextbox As New System.Windows.Forms.TextBox
        Dim HelppnlPTholder As New System.Windows.Forms.Panel
        Dim HelpPanel As New System.Windows.Forms.Panel
        ' activity to do
        Form1.Cursor = Cursors.WaitCursor
        Form1_Panel_Start_Right_Controls_Clear()
        ' HelpDisplay
        With HelpDisplay
            ' Name is the key the handlers use to find this control again, so each Name must be
            ' unique within HelpPanel.
            .Name = "HelpDisplay"
            .BorderStyle = BorderStyle.None
            ' Zoom scales the page image to fit inside the control while keeping its aspect ratio,
            ' so page images of any size fit.
            .BackgroundImageLayout = ImageLayout.Zoom
        End With
        ' HelpPrevious
        With HelpPrevious
            .Name = "HelpPrevious"
            .BorderStyle = BorderStyle.None
            .BackgroundImageLayout = ImageLayout.Stretch
            .BackgroundImage = My.Resources.back
            .Cursor = Cursors.Hand
        End With
        ' HelpNext
        With HelpNext
            .Name = "HelpNext"
            .BorderStyle = BorderStyle.None
            .BackgroundImageLayout = ImageLayout.Stretch
            .BackgroundImage = My.Resources.nextnormal
            .Cursor = Cursors.Hand
        End With
        ' HelpNewWindow
        With HelpNewWindow
            .Name = "HelpNewWindow"
            .BorderStyle = BorderStyle.None
            .BackgroundImageLayout = ImageLayout.Stretch
            .BackgroundImage = My.Resources.win
            .Cursor = Cursors.Hand
        End With
        ' HelpTextbox
        With HelpTextbox
            .Name = "HelpTextbox"
            .BorderStyle = BorderStyle.FixedSingle
            .Multiline = True
            ' Read-only with both scroll bars, so long help text can be scrolled but not edited.
            .ReadOnly = True
            .ScrollBars = ScrollBars.Both
        End With
        ' HelppnlPTholder
        With HelppnlPTholder
            .Name = "HelppnlPTholder"
            ' The placeholder is never shown. It only carries the page area's bounds, which
            ' pnl_resize sets and which are copied to the display and the text box for each page.
            .Visible = False

        End With


        ' Each button gets the same four events: MouseMove shows the hover image, MouseDown shows
        ' the pressed image and performs the action, and MouseLeave and MouseUp restore the normal
        ' image.
        AddHandler HelpPrevious.MouseDown, AddressOf pbP_MouseDown
        AddHandler HelpPrevious.MouseLeave, AddressOf pbP__MouseLeave
        AddHandler HelpPrevious.MouseMove, AddressOf pbP_MouseMove
        AddHandler HelpPrevious.MouseUp, AddressOf pbP_MouseUp

        AddHandler HelpNext.MouseDown, AddressOf pbN_MouseDown
        AddHandler HelpNext.MouseLeave, AddressOf pbN_MouseLeave
        AddHandler HelpNext.MouseMove, AddressOf pbN_MouseMove
        AddHandler HelpNext.MouseUp, AddressOf pbN_MouseUp

        AddHandler HelpNewWindow.MouseDown, AddressOf pbW_MouseDown
        AddHandler HelpNewWindow.MouseLeave, AddressOf pbW_MouseLeave
        AddHandler HelpNewWindow.MouseMove, AddressOf pbW_MouseMove
        AddHandler HelpNewWindow.MouseUp, AddressOf pbW_MouseUp

        ' These two handlers are attached before HelpPanel is sized, so setting its Width and
        ' Height below raises pnl_resize whenever the size changes. That positions the
        ' placeholder, whose own Resize then lays out the page controls again. During this build,
        ' pnlPTholder_resize sees whatever index was current before the page index is set.
        AddHandler HelppnlPTholder.Resize, AddressOf pnlPTholder_resize
        AddHandler HelpPanel.Resize, AddressOf pnl_resize

        ' Controls added first sit on top in z-order, so the three buttons stay above the display
        ' and the text box where they overlap.
        With HelpPanel
            .Controls.Add(HelpPrevious)
            .Controls.Add(HelpNext)
            .Controls.Add(HelpNewWindow)
            .Controls.Add(HelpDisplay)
            .Controls.Add(HelppnlPTholder)
            .Controls.Add(HelpTextbox)
            .Name = "HelpPanel"
            .Top = 0
            .Left = 0
            ' Sizing the panel here, before the page is drawn, gives the placeholder its final
            ' bounds through pnl_resize. The page layout below copies those bounds, so reordering
            ' these steps would lay the page out against the placeholder's default size.
            .Width = Form1.Panel_Start_Right.ClientRectangle.Width
            .Height = Form1.Panel_Start_Right.ClientRectangle.Height
        End With
        ' HelpPanel becomes visible on the form only from this point; the page contents are filled
        ' in just after.
        Form1.Panel_Start_Right.Controls.Add(HelpPanel)

        ' get right image, text order
        help_index_number = 1
        ' The viewer opens at page 1, the first text page, with Previous left visible. Each page
        ' type sets a layout: "pic" fills the placeholder with the image and hides the text box,
        ' "text" hides the image and fills the placeholder with the text box, and "pictext" splits
        ' the placeholder height between them.
        Select Case UCase(help_infotype(help_index_number))
            Case UCase("pic")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = HelppnlPTholder.Height
                    .Visible = True
                    .BackgroundImage = CType(help_infolist(help_index_number, 0), System.Drawing.Image)
                End With
                With HelpTextbox
                    .Visible = False
                End With
            Case UCase("text")
                With HelpDisplay
                    .Visible = False
                End With
                With HelpTextbox
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = HelppnlPTholder.Height
                    .Text = help_infolist(help_index_number, 1)
                    .Visible = True
                End With
            Case UCase("pictext")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    ' CInt rounds halves to even, so a placeholder height of 301 gives 150.5 and
                    ' an image height of 150.
                    .Height = CInt(HelppnlPTholder.Height / 2)
                    .Visible = True
                    .BackgroundImage = CType(help_infolist(help_index_number, 0), System.Drawing.Image)
                End With
                With HelpTextbox
                    .Top = CInt(HelppnlPTholder.Height / 2)
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = CInt(HelppnlPTholder.Height / 2)
                    .Text = help_infolist(help_index_number, 1)
                    .Visible = True
                End With
            Case UCase("pictext")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = CInt(((HelppnlPTholder.Height) / 2) - 2)
                    .Visible = True
                    .BackgroundImage = CType(help_infolist(help_index_number, 0), System.Drawing.Image)
                End With
                With HelpTextbox
                    .Top = CInt(((HelppnlPTholder.Height) / 2) + 2)
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = CInt(((HelppnlPTholder.Height) / 2) - 2)
                    .BringToFront()
                    .Text = help_infolist(help_index_number, 1)
                    .Visible = True
                End With
        End Select 'check for text box images

        ' Restores the cursor set at the start. An exception before this point would leave the
        ' wait cursor showing.
        Form1.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Steps back one page. It lowers the shared index first, then scans the sender's siblings by
    ''' Name to get each control, shows the pressed image on Previous, lays out the page for the new
    ''' index and finally sets button visibility. Example: moving from index 1 to 0, row 0 is "pic",
    ''' so the image fills the placeholder and the text box is hidden. Previous is hidden because 0
    ''' &lt;= 0, and Next is shown because 0 &lt; 11.
    ''' </summary>
    Private Sub pbP_MouseDown(sender As Object, e As MouseEventArgs)
        Dim HelpDisplay As PictureBox
        Dim HelpPrevious As PictureBox
        Dim HelpNext As PictureBox
        Dim HelpNewWindow As PictureBox
        Dim HelpTextbox As TextBox
        Dim HelppnlPTholder As Panel

        ' Lowering the index before the redraw means the page drawn is the one being moved to. The
        ' index is the module-wide value, not something stored on the panel.
        help_index_number = help_index_number - 1

        ' reading from control array of picture boxes
        For Each KeyPair In sender.parent.controls
            ' KeyPair is untyped, so Name is looked up at run time and each match is converted
            ' into the typed local. Controls with other names are passed over.
            Select Case KeyPair.name
                Case "HelppnlPTholder"
                    HelppnlPTholder = KeyPair
                Case "HelpDisplay"
                    HelpDisplay = KeyPair
                Case "HelpPrevious"
                    HelpPrevious = KeyPair
                    With HelpPrevious
                        .BackgroundImage = My.Resources.backclick
                        ' Refresh paints the pressed image now, before the page redraw that
                        ' follows, rather than at the next idle paint.
                        .Refresh()
                    End With
                Case "HelpNext"
                    HelpNext = KeyPair
                Case "HelpNewWindow"
                    HelpNewWindow = KeyPair
                Case "HelpTextbox"
                    HelpTextbox = KeyPair
            End Select
        Next
        ' writing back for buttons
        Select Case UCase(help_infotype(help_index_number))
            Case UCase("pic")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = HelppnlPTholder.Height
                    .Visible = True
                    .BackgroundImage = CType(help_infolist(help_index_number, 0), System.Drawing.Image)
                End With
                With HelpTextbox
                    .Visible = False
                End With
            Case UCase("text")
                With HelpDisplay
                    .Visible = False
                End With
                With HelpTextbox
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = HelppnlPTholder.Height
                    .Text = help_infolist(help_index_number, 1)
                    .Visible = True
                End With
            Case UCase("pictext")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    ' Each half loses 2 pixels, leaving a 4-pixel gap between image and text.
                    ' Example: placeholder Top 5 and Height 300 give an image starting at 5 with
                    ' height 148, and a text box at CInt(5 + 150 + 2) = 157 with height 148.
                    .Height = CInt(((HelppnlPTholder.Height) / 2) - 2)
                    .Visible = True
                    .BackgroundImage = CType(help_infolist(help_index_number, 0), System.Drawing.Image)
                End With
                With HelpTextbox
                    .Top = CInt(HelppnlPTholder.Top + ((HelppnlPTholder.Height) / 2) + 2)
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = CInt(((HelppnlPTholder.Height) / 2) - 2)
                    ' The text box was added last and so sits lowest; BringToFront lifts it above
                    ' its siblings where they overlap.
                    .BringToFront()
                    .Text = help_infolist(help_index_number, 1)
                    .Visible = True
                End With
        End Select 'check for text box images

        ' Hides Previous on the first page. Next is shown again here because moving back from the
        ' last page leaves it hidden by the Next handler.
        If help_index_number <= 0 Then
            HelpPrevious.Visible = False
        End If
        ' help_infotype.Count is 12 for bounds 0 to 11, so Next is shown for any index up to 10.
        If help_index_number < help_infotype.Count - 1 Then
            HelpNext.Visible = True
        End If
    End Sub

    Private Sub pbP__MouseLeave(sender As Object, e As EventArgs)
        With sender
            .BackgroundImage = My.Resources.back
        End With
    End Sub

    ''' <summary>
    ''' MouseMove fires repeatedly while the pointer is over the button, so moving after a press
    ''' replaces the pressed image with the hover one.
    ''' </summary>
    Private Sub pbP_MouseMove(sender As Object, e As MouseEventArgs)
        ' naff as does not mouse down but leave
        With sender
            .BackgroundImage = My.Resources.backhover
        End With
    End Sub

    Private Sub pbP_MouseUp(sender As Object, e As MouseEventArgs)
        With sender
            .BackgroundImage = My.Resources.back
        End With
    End Sub
    ' of indicater
    Private Sub pbN_MouseDown(sender As Object, e As MouseEventArgs)
        Dim HelpDisplay As PictureBox
        Dim HelpPrevious As PictureBox
        Dim HelpNext As PictureBox
        Dim HelpNewWindow As PictureBox
        Dim HelpTextbox As TextBox
        Dim HelppnlPTholder As Panel

        ' Raising the index before the redraw makes the page drawn the one being moved to.
        help_index_number = help_index_number + 1

        ' reading from control array of picture boxes
        For Each KeyPair In sender.parent.controls
            Select Case KeyPair.name
                Case "HelppnlPTholder"
                    HelppnlPTholder = KeyPair
                Case "HelpDisplay"
                    HelpDisplay = KeyPair
                Case "HelpPrevious"
                    HelpPrevious = KeyPair
                Case "HelpNext"
                    HelpNext = KeyPair
                    With HelpNext
                        .BackgroundImage = My.Resources.nextclick
                        ' Paints the pressed Next image at once, before the page is redrawn.
                        .Refresh()
                    End With
                Case "HelpNewWindow"
                    HelpNewWindow = KeyPair
                Case "HelpTextbox"
                    HelpTextbox = KeyPair
            End Select
        Next
        ' writing back for buttons
        Select Case UCase(help_infotype(help_index_number))
            Case UCase("pic")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = HelppnlPTholder.Height
                    .Visible = True
                    .BackgroundImage = CType(help_infolist(help_index_number, 0), System.Drawing.Image)
                End With
                With HelpTextbox
                    .Visible = False
                End With
            Case UCase("text")
                With HelpDisplay
                    .Visible = False
                End With
                With HelpTextbox
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = HelppnlPTholder.Height
                    .Text = help_infolist(help_index_number, 1)
                    .Visible = True
                End With
            Case UCase("pictext")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = CInt(((HelppnlPTholder.Height) / 2) - 2)
                    .Visible = True
                    .BackgroundImage = CType(help_infolist(help_index_number, 0), System.Drawing.Image)
                End With
                With HelpTextbox
                    .Top = CInt(HelppnlPTholder.Top + ((HelppnlPTholder.Height) / 2) + 2)
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = CInt(((HelppnlPTholder.Height) / 2) - 2)
                    .Text = help_infolist(help_index_number, 1)
                    .Visible = True
                End With
        End Select 'check for text box images

        ' Count - 1 is 11, the last row, so Next disappears on the last page and cannot move the
        ' index past it.
        If help_index_number >= help_infotype.Count - 1 Then
            HelpNext.Visible = False
        End If
        ' Any page after the first shows Previous again, which the Previous handler hid at index
        ' 0.
        If help_index_number > 0 Then
            HelpPrevious.Visible = True
        End If
    End Sub

    Private Sub pbN_MouseLeave(sender As Object, e As EventArgs)
        With sender
            .BackgroundImage = My.Resources.nextnormal
        End With
    End Sub

    Private Sub pbN_MouseMove(sender As Object, e As MouseEventArgs)
        ' naff as does not mouse down but leave
        With sender
            .BackgroundImage = My.Resources.nexthover
        End With
    End Sub

    Private Sub pbN_MouseUp(sender As Object, e As MouseEventArgs)
        With sender
            .BackgroundImage = My.Resources.nextnormal
        End With
    End Sub
    ' of indicater
    Private Sub pbW_MouseDown(sender As Object, e As MouseEventArgs)
        With sender
            .BackgroundImage = My.Resources.winclick
        End With

        With Form2
            ' Tag receives the Integer index boxed as Object, so a reader of Form2.Tag gets the
            ' page number at the moment of the click.
            .Tag = help_index_number
            .Show()
            .Select()
        End With
        ' change details on new window to correct help segment
    End Sub

    Private Sub pbW_MouseLeave(sender As Object, e As EventArgs)
        With sender
            .BackgroundImage = My.Resources.win
        End With
    End Sub

    Private Sub pbW_MouseMove(sender As Object, e As MouseEventArgs)
        ' naff as does not mouse down but leave
        With sender
            .BackgroundImage = My.Resources.winhover
        End With
    End Sub

    Private Sub pbW_MouseUp(sender As Object, e As MouseEventArgs)
        With sender
            .BackgroundImage = My.Resources.win
        End With
    End Sub

    ''' <summary>
    ''' Lays out the page controls again to the placeholder's current bounds after it changes size,
    ''' without touching images, text or visibility. The sender is the placeholder, so sender.Parent
    ''' is HelpPanel and the Name scan finds the same controls as the button handlers.
    ''' </summary>
    Private Sub pnlPTholder_resize(sender As Object, e As EventArgs)
        Dim HelpDisplay As PictureBox
        Dim HelpPrevious As PictureBox
        Dim HelpNext As PictureBox
        Dim HelpNewWindow As PictureBox
        Dim HelpTextbox As TextBox
        Dim HelppnlPTholder As Panel
        ' reading from control array of picture boxes
        For Each KeyPair In sender.parent.controls
            Select Case KeyPair.name
                Case "HelppnlPTholder"
                    HelppnlPTholder = KeyPair
                Case "HelpDisplay"
                    HelpDisplay = KeyPair
                Case "HelpPrevious"
                    HelpPrevious = KeyPair
                Case "HelpNext"
                    HelpNext = KeyPair
                Case "HelpNewWindow"
                    HelpNewWindow = KeyPair
                Case "HelpTextbox"
                    HelpTextbox = KeyPair
            End Select
        Next
        ' writing back for buttons
        Select Case UCase(help_infotype(help_index_number))
            ' Layout follows the type of the page at the current index. The "pic" branch leaves
            ' the hidden text box where it was, and the "text" branch likewise leaves the hidden
            ' image alone.
            Case UCase("pic")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = HelppnlPTholder.Height
                End With
            Case UCase("text")

                With HelpTextbox
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = HelppnlPTholder.Height
                End With
            Case UCase("pictext")
                With HelpDisplay
                    .Top = HelppnlPTholder.Top
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    ' Same split as the button handlers: each half loses 2 pixels, and the text
                    ' box starts 2 pixels below the placeholder's midpoint, measured from its Top.
                    .Height = CInt(((HelppnlPTholder.Height) / 2) - 2)
                End With
                With HelpTextbox
                    .Top = CInt(HelppnlPTholder.Top + ((HelppnlPTholder.Height) / 2) + 2)
                    .Left = HelppnlPTholder.Left
                    .Width = HelppnlPTholder.Width
                    .Height = CInt(((HelppnlPTholder.Height) / 2) - 2)
                End With
        End Select 'check for text box images
    End Sub

    ''' <summary>
    ''' Lays out HelpPanel whenever its size changes. It sizes the three buttons from the back
    ''' image: the width is stepped to one third of the client width less four 5-pixel margins, then
    ''' the height follows from the image's aspect ratio, capped at the image's own height. It then
    ''' places the placeholder above a bottom row with Previous at the left, the new-window button
    ''' in the middle and Next at the right.
    ''' </summary>
    Private Sub pnl_resize(sender As Object, e As EventArgs)
        ' Get Screen Margin Width
        Dim ScreenMarginWidth As Double = 5
        ' Get Panel Left Margin Width
        Dim PanelMarginWidth As Double = (sender.clientrectangle.width - (ScreenMarginWidth * 4)) / 3
        ' Get Panel Height
        Dim Original_Height As Double = My.Resources.back.Height
        ' Get Default Icon Details
        Dim SmallImage_Width As Double = My.Resources.back.Width
        ' Example: with a client width of 320, the target width is (320 - 20) / 3 = 100. For an
        ' image of, say, 64 by 32, the aspect ratio is 2 and the width steps up from 64 to 100.
        ' The resulting height of 50 exceeds 32, so the height is brought down to 32 and the width
        ' set back to 64.
        Dim SmallImage_Height As Double = My.Resources.back.Height
        Dim Aspect_Ratio As Double = SmallImage_Width / SmallImage_Height
        ' Work out width based on panel width
        Dim Max_Width As Double = 8
        If SmallImage_Width > PanelMarginWidth Then
            ' The width moves one pixel per pass until it crosses the target. A target of 100.5
            ' ends at 101 when growing from below, or at 100 when shrinking from above.
            Do Until SmallImage_Width <= PanelMarginWidth
                SmallImage_Width = SmallImage_Width - 1
            Loop
        Else
            Do Until SmallImage_Width >= PanelMarginWidth
                SmallImage_Width = SmallImage_Width + 1
            Loop
        End If

        SmallImage_Height = SmallImage_Width / Aspect_Ratio
        ' Caps the buttons at the image's natural height, so they are never drawn taller than
        ' their artwork. The width is then recomputed from the capped height to keep the ratio.
        If SmallImage_Height > Original_Height Then
            Do Until SmallImage_Height <= Original_Height
                SmallImage_Height = SmallImage_Height - 1
            Loop
            SmallImage_Width = SmallImage_Height * Aspect_Ratio
        End If


        For Each KeyPair In sender.Controls
            Select Case KeyPair.name
                Case "HelppnlPTholder"
                    With KeyPair
                        .Top = 5
                        .Left = 5
                        ' The placeholder keeps a 5-pixel margin on the left, right and top.
                        ' Example: a client height of 400 and a button height of 32 give a
                        ' placeholder height of 400 - 5 - 32 - 10 = 353, ending at 358. The
                        ' buttons start at 400 - 32 - 5 = 363, leaving a 5-pixel gap above them.
                        .Width = sender.ClientRectangle.Width - (.Left * 2)
                        .Height = sender.ClientRectangle.Height - .Top - SmallImage_Height - 10
                    End With
                Case "HelpPrevious"
                    With KeyPair
                        .Top = sender.ClientRectangle.Height - SmallImage_Height - 5
                        .Left = ScreenMarginWidth
                        .Width = SmallImage_Width
                        .Height = SmallImage_Height
                    End With
                Case "HelpNewWindow"
                    With KeyPair
                        .Top = sender.ClientRectangle.Height - SmallImage_Height - 5
                        ' Centres the new-window button: a client width of 320 and a button width
                        ' of 64 give Left = 160 - 32 = 128.
                        .Left = (sender.ClientRectangle.width / 2) - (SmallImage_Width / 2)
                        .Width = SmallImage_Width
                        .Height = SmallImage_Height
                    End With
                Case "HelpNext"
                    With KeyPair
                        .Top = sender.ClientRectangle.Height - SmallImage_Height - 5
                        ' Right-aligns Next with the same 5-pixel margin that Previous has on the
                        ' left: 320 - 5 - 64 = 251.
                        .Left = sender.ClientRectangle.width - ScreenMarginWidth - SmallImage_Width
                        .Width = SmallImage_Width
                        .Height = SmallImage_Height
                    End With
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Fills the right panel with messages in one of two modes, chosen by the info label's text.
    ''' When that text contains "Click To View", in any case, the current alerts are read from
    ''' BGW_tempfile, and a link to load recent history is added if a history file exists. Otherwise
    ''' the history of the last 28 days is shown straight away. Both modes clear the panel and start
    ''' with a clickable "Close X" line at Y = 2.
    ''' </summary>
    Public Sub build_info_pages()
        Dim helpright_file As Integer
        Dim BGW_TempForecolor As System.Drawing.Color
        Dim BGW_TempBackcolor As System.Drawing.Color
        Dim BGW_Useapgfont As Boolean
        ' get all BGW tempfile messages and place in right hand panel
        Form1.Cursor = Cursors.WaitCursor
        ' InStr returns the 1-based position or 0, and a non-zero position converts to True here.
        If InStr(Form1.Label_infoB.Text, "Click To View", CompareMethod.Text) Then
            'load current alert from bgw tempfile
            With Form1.Label_infoB
                .Text = "No Messages."
                ' Disabling the label stops this mode from being entered again until the close
                ' link re-enables it in info_panel_mousedown.
                .Enabled = False
            End With
            Form1.Label_infoB.Enabled = False

            Form1_Panel_Start_Right_Controls_Clear()
            ' DoEvents lets the cleared panel and the wait cursor paint before the file is read.
            Application.DoEvents()

            info_panel_next_panel_top = 2
            ' Arguments go by position: text, clickable, link tag, label text colour, panel
            ' background colour, use acdb_font. The close line's Tag "close" is what
            ' info_panel_mousedown matches to close the list.
            build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, "Close X", True, "close", System.Drawing.Color.Green, acdb_graphics_settings_label_backcolor, True)

            Try
                ' FreeFile returns an unused file number. The file is opened for shared reading,
                ' so other openers can still use it while this reads it.
                helpright_file = FreeFile()
                FileOpen(helpright_file, BGW_tempfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                Do While Not EOF(helpright_file)
                    BGW_infomsg = LineInput(helpright_file)
                    ' The type is the number before the first '>'. A blank line, a line with no
                    ' '>' or a non-numeric prefix gives 0, an unknown type, and the read goes on.
                    Select Case Val(BGW_infomsg) 'work out message type
                        ' Types 1 to 6 each set a colour pair and a flag, and any other type skips
                        ' the line. Types 1 and 2 set the flag to True, and the flag is passed as
                        ' the clickable argument, so only those lines get a hand cursor and a
                        ' click handler.
                        Case 1
                            BGW_TempForecolor = System.Drawing.Color.Orange
                            BGW_TempBackcolor = System.Drawing.Color.White
                            BGW_Useapgfont = True
                        Case 2
                            BGW_TempForecolor = System.Drawing.Color.Chocolate
                            BGW_TempBackcolor = System.Drawing.Color.White
                            BGW_Useapgfont = True
                        Case 3
                            BGW_TempForecolor = acdb_graphics_backcolor_normal
                            BGW_TempBackcolor = acdb_graphics_forecolor_normal
                            BGW_Useapgfont = False
                        Case 4
                            BGW_TempForecolor = System.Drawing.Color.Transparent
                            BGW_TempBackcolor = System.Drawing.Color.Red
                            BGW_Useapgfont = False
                        Case 5 ' title
                            BGW_TempForecolor = System.Drawing.Color.PaleGreen
                            BGW_TempBackcolor = System.Drawing.Color.Blue
                            BGW_Useapgfont = False
                            ' Pulls the title up 2 pixels, cancelling the 2-pixel gap that
                            ' build_info_panel left below the line before it.
                            info_panel_next_panel_top -= 2 ' reduce to tighten lines otherwisa double lines creater
                        Case 6 ' link text to follow
                            BGW_TempForecolor = System.Drawing.Color.Transparent
                            BGW_TempBackcolor = System.Drawing.Color.Blue
                            BGW_Useapgfont = False
                        Case Else
                            ' paint when you get to it
                            Continue Do
                    End Select
                    ' Drops everything up to and including the first '>', so "3>Update ready" is
                    ' shown as "Update ready".
                    BGW_infomsg = Mid(BGW_infomsg, InStr(BGW_infomsg, ">", CompareMethod.Text) + 1)
                    ' By position, BGW_TempBackcolor becomes the label's text colour and
                    ' BGW_TempForecolor the panel's background. The font flag is always False for
                    ' message lines, so they use the label's default font. Every line gets the
                    ' link tag "web site".
                    build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, BGW_infomsg, BGW_Useapgfont, "web site", BGW_TempBackcolor, BGW_TempForecolor, False)
                Loop
            Catch ex As Exception
            End Try
            ' Reached whether reading finished or an exception ended it early; any lines already
            ' added stay on the panel.
            FileClose(helpright_file)
            ' if historical files present then make option to open
            If My.Computer.FileSystem.FileExists(acdb_infomessages) = True Then
                ' A 15-pixel gap sets the history link apart from the alerts. Its tag "more" makes
                ' a click load the last 28 days below it.
                info_panel_next_panel_top = info_panel_next_panel_top + 15
                build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, "Load Messages From Last 4 Weeks", True, "more", System.Drawing.Color.Green, acdb_graphics_settings_label_backcolor, False)
            End If
            Form1.Cursor = Cursors.Default

        Else
            Form1.Cursor = Cursors.WaitCursor
            Form1_Panel_Start_Right_Controls_Clear()
            Application.DoEvents()

            info_panel_next_panel_top = 2
            build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, "Close X", True, "close", System.Drawing.Color.Green, acdb_graphics_settings_label_backcolor, True)

            info_panel_next_panel_top = info_panel_next_panel_top + 15
            ' This header is neither clickable nor tagged, so it only labels the list that
            ' load_older_messages_4weeks appends under it.
            build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, "Messages From Last 4 Weeks", False, "", System.Drawing.Color.Green, acdb_graphics_settings_label_backcolor, False)

            load_older_messages_4weeks()

            Form1.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Adds one message line to sender: a Panel holding a single Label, placed at ip_top with a
    ''' 2-pixel margin each side across sender's client width. Panel and label both get the link
    ''' tag, so a click on either resolves to the same action. After adding, it moves
    ''' info_panel_next_panel_top down by the panel height plus 2, so callers that pass that field
    ''' as ip_top get lines stacked in call order.
    ''' </summary>
    Private Sub build_info_panel(ByRef sender As Object, ByRef ip_top As Double, ByRef ip_infomsg As String, ByRef ip_clickable As Boolean, ByRef ip_linkto As String, ByRef ip_forecolor As System.Drawing.Color, ByRef ip_backcolor As System.Drawing.Color, ByRef ip_used_acfont As Boolean)
        Dim InfoPanel As New Panel
        Dim InfoLabel As New Label

        ' Attached before the panel is sized, so setting Width and Height below raises
        ' info_panel_resize, which stretches the label to fill the panel.
        AddHandler InfoPanel.Resize, AddressOf info_panel_resize

        With InfoLabel
            .AutoEllipsis = True
            ' With AutoSize off and AutoEllipsis on, text longer than the panel width is cut off
            ' with an ellipsis instead of widening the label.
            .AutoSize = False
            .Top = 0
            .Left = 0
            .Text = ip_infomsg
            .ForeColor = ip_forecolor
            .BackColor = Color.Transparent
            .Tag = ip_linkto
            .Visible = True
            If ip_clickable = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
            ' Only the "close" tag right-aligns its text, which puts "Close X" at the panel's
            ' right edge; every other tag is left-aligned.
            Select Case UCase(.Tag)
                Case UCase("Close")
                    .TextAlign = ContentAlignment.MiddleRight
                Case Else
                    .TextAlign = ContentAlignment.MiddleLeft
            End Select
            ' With the flag set, label and panel both take acdb_font's line height. Otherwise the
            ' panel takes the label's PreferredHeight, one line of its default font.
            If ip_used_acfont = True Then
                .Font = acdb_font
                .Height = acdb_font.Height
            End If
        End With
        InfoPanel.Controls.Add(InfoLabel)

        With InfoPanel
            .BackColor = ip_backcolor
            ' ip_top is a Double because callers add to it and subtract from it. CInt rounds it to
            ' the nearest whole pixel, with halves going to even.
            .Top = CInt(ip_top)
            .Left = 2
            .Width = sender.clientrectangle.width - (.Left * 2)
            If ip_used_acfont = True Then
                .Height = acdb_font.Height
            Else
                .Height = InfoLabel.PreferredHeight
            End If
            .Tag = ip_linkto
            .Visible = True

            If ip_clickable = True Then
                .Cursor = Cursors.Hand
            Else
                .Cursor = Cursors.Default
            End If
            .Name = "InfoPanel"
        End With
        If ip_clickable = True Then
            ' Both controls are wired because the label fills the panel and receives most clicks.
            ' The handler is attached only when the line is clickable, so non-clickable lines
            ' ignore clicks whatever their tag.
            AddHandler InfoPanel.Click, AddressOf info_panel_mousedown
            AddHandler InfoLabel.Click, AddressOf info_panel_mousedown
        End If
        sender.controls.add(InfoPanel)
        ' Example: a panel placed at 2 with height 20 moves the next top to 24.
        info_panel_next_panel_top = info_panel_next_panel_top + InfoPanel.Height + 2
    End Sub

    ''' <summary>
    ''' Stretches each child, in practice the one label, to cover the whole panel whenever the
    ''' panel's size changes.
    ''' </summary>
    Private Sub info_panel_resize(sender As Object, e As EventArgs)
        ' do not want to do add ons as built in
        For Each KeyPair In sender.controls
            With KeyPair
                .top = 0
                .left = 0
                .width = sender.clientrectangle.width - (.Left * 2)
                .height = sender.clientrectangle.height - (.top * 2)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Routes a click on a message line by its upper-cased Tag. "web site" opens a web address or a
    ''' download window depending on the text, and "close" rebuilds the settings view and re-enables
    ''' the info label. "more" and "all" turn the clicked link into a plain header before loading
    ''' further history beneath it. The wait cursor is restored at the end whichever branch ran.
    ''' </summary>
    Private Sub info_panel_mousedown(sender As Object, e As MouseEventArgs)
        Form1.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' The sender may be the panel or its label. Both carry the same Tag, but only the label
        ' carries the message text, so the text tests below match only when the label was clicked.
        Select Case UCase(sender.tag)
            Case UCase("web site")
                ' open web site
                If InStr(UCase(sender.text), "PROGRAM", CompareMethod.Text) Then
                    ' Text containing "PROGRAM", in any case, hands a fixed web address to
                    ' Process.Start, which opens it with the system's default handler.
                    System.Diagnostics.Process.Start("www.software-vendor.example")
                ElseIf InStr(UCase(sender.TEXT), "DATABASE", CompareMethod.Text) Then
                    ' open web site page
                    Try
                        Dim frm As New Form
                        Dim bked_image_number As Double
                        Dim bked_image_finish As Double
                        Dim bked_link_temp As String
                        ' Takes the text between the first '[' and the first ']'. Example:
                        ' "DATABASE [ 42 ]" gives a start of 11 and a finish of 14, so Mid returns
                        ' " 42 " and Trim passes "42" to Form3 through Tag. Without brackets the
                        ' length comes out negative, Mid throws, and the empty Catch drops the
                        ' click.
                        bked_image_number = InStr(sender.text, "[", CompareMethod.Text) + 1
                        bked_image_finish = InStr(sender.text, "]", CompareMethod.Text) - 1
                        bked_link_temp = Mid(sender.text, bked_image_number, bked_image_finish - bked_image_number + 1)
                        ' need number between blink tags []
                        frm = New Form3
                        With frm
                            .Text = Application.ProductName & " Database Download"
                            .Icon = Form1.Icon
                            .Tag = Trim(bked_link_temp)
                            .Show()
                        End With
                    Catch ex As Exception

                    End Try
                End If
            Case UCase("Close")
                ' close panel
                Form1_Panel_Start_Right_Controls_Clear()
                ' Closing clears the panel and rebuilds whichever view the settings picture box's
                ' Tag names: "settings" gives build_currently_selected, and anything else gives
                ' the main settings menu.
                Select Case Form1.PictureBox_Settings.Tag
                    Case "settings"
                        build_currently_selected()
                    Case Else
                        settings_build_main_menu()
                End Select
                ' Re-enables the info label that build_info_pages disabled, so the alerts can be
                ' opened again.
                Form1.Label_infoB.Enabled = True
                ' as reopening a graphic image panel to store clicked date
                Try
                    If My.Computer.FileSystem.FileExists(BGW_tempfile) Then  ' this is left window so no need to close
                        ' Saves the temp file only when it exists. Any exception from the check or
                        ' the save is swallowed, so closing always completes.
                        save_BGW_tempfile()
                    Else
                        ' no alert could make impossible, need text for empty panel
                    End If
                Catch ex As Exception
                End Try
            Case UCase("more")
                With sender
                    ' Clearing the tag on the clicked control stops a second click from loading
                    ' the same messages again. Only the clicked control is changed, so when the
                    ' label was clicked, its panel keeps the "more" tag.
                    .tag = ""
                    .text = "Messages From Last 4 Weeks"
                    .Cursor = Cursors.Default
                End With
                ' move to next set AND TAKE INTO CONSIDERATION THAT list is always in same period, status charge incluse
                If TypeOf (sender) Is Label Then
                    ' When the label was clicked, new lines start right below its panel rather
                    ' than at the running position, so they stack under the link. Example: a panel
                    ' at 200 with height 20 gives a next top of 220.
                    info_panel_next_panel_top = sender.parent.top + sender.parent.height
                End If

                Form1.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' Loading runs after the wait cursor has painted; the cursor is reset only once
                ' loading returns.
                load_older_messages_4weeks()
            Case UCase("all")
                With sender
                    .tag = ""
                    .text = "All Remaining Messages"
                    .Cursor = Cursors.Default
                End With
                ' move to next set AND TAKE INTO CONSIDERATION THAT list is always in same period, status charge incluse
                If TypeOf (sender) Is Label Then
                    info_panel_next_panel_top = sender.parent.top + sender.parent.height
                End If
                Form1.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' Same steps as "more", but loads only the messages 28 or more days old.
                load_older_messages_all()
        End Select
        Form1.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reads the history file and keeps every non-empty line dated less than 28 days before now. It
    ''' then adds those lines in reverse file order through build_info_panel, stacked from the
    ''' current info_panel_next_panel_top. A line is read as a type number, '&gt;', the message,
    ''' '&lt;', then a date written as day-month-year with '-' between the parts. If any line was
    ''' older, a clickable "Load All Remaining Messages" link tagged "all" is added at the end.
    ''' </summary>
    Private Sub load_older_messages_4weeks()
        Dim AC_Upgrades(0) As String
        Dim upgdetails As Integer
        Dim upgtemp_string As String
        Dim upgdate_temp_string As String
        Dim upgtemp_integer1 As Integer
        Dim upgtemp_integer2 As Integer
        Dim upgtemp_integer3 As Integer
        Dim upgtemp_date As DateTime
        Dim BGW_TempForecolor As System.Drawing.Color
        Dim BGW_TempBackcolor As System.Drawing.Color
        Dim BGW_Useapgfont As Boolean
        Dim Upgrade_Array_PosAt As Integer = -1
        ' Set when at least one dated line falls outside the 28 days; only then is the link to the
        ' rest added.
        Dim more_messages_exist As Boolean = False

        If My.Computer.FileSystem.FileExists(acdb_infomessages) Then
            ' load real info messages
            upgdetails = FreeFile()
            ' An exception from opening or reading ends the scan, but the lines kept so far are
            ' still shown.
            Try
                FileOpen(upgdetails, acdb_infomessages, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                While Not EOF(upgdetails)
                    upgtemp_string = LineInput(upgdetails)
                    If upgtemp_string <> "" Then
                        Try
                            upgdate_temp_string = Mid(upgtemp_string, InStr(upgtemp_string, "<", CompareMethod.Text) + 1)
                            ' Splits the text after the first '<' at each '-': the first piece is
                            ' the day, the second the month and the rest the year, each read with
                            ' Val. A line without '-' gives Mid a negative length and throws, and
                            ' an impossible date makes DateTime throw; either way the inner Catch
                            ' skips just that line.
                            upgtemp_integer1 = Val(Mid(upgdate_temp_string, 1, InStr(upgdate_temp_string, "-", CompareMethod.Text) - 1))
                            upgdate_temp_string = Mid(upgdate_temp_string, InStr(upgdate_temp_string, "-", CompareMethod.Text) + 1)
                            upgtemp_integer2 = Val(Mid(upgdate_temp_string, 1, InStr(upgdate_temp_string, "-", CompareMethod.Text) - 1))
                            upgdate_temp_string = Mid(upgdate_temp_string, InStr(upgdate_temp_string, "-", CompareMethod.Text) + 1)
                            upgtemp_integer3 = Val(upgdate_temp_string)
                            ' The date is built at midnight, so DateDiff counts whole days from it
                            ' to now. A line dated 27 days ago counts 27 and is kept, one dated 28
                            ' days ago is left for the full list, and a future date counts
                            ' negative and is kept.
                            upgtemp_date = New DateTime(upgtemp_integer3, upgtemp_integer2, upgtemp_integer1)
                            ' could do case here possible to input different timescales
                            ' case for last day last week last month last three month
                            If DateDiff(DateInterval.Day, upgtemp_date, DateTime.Now) < 28 Then
                                'add it to array used for upgrades improvements fixes
                                Upgrade_Array_PosAt = Upgrade_Array_PosAt + 1
                                ' The array starts with one empty slot and the position at -1, so
                                ' the first kept line fills slot 0 and each further line adds a
                                ' slot. With no kept lines, the display loop from -1 down to 0
                                ' does not run.
                                ReDim Preserve AC_Upgrades(Upgrade_Array_PosAt) ' will climb
                                AC_Upgrades(Upgrade_Array_PosAt) = upgtemp_string
                            Else
                                more_messages_exist = True
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End While
            Catch ex As Exception
            End Try
            ' Runs after the scan, whether it ended normally or through the outer Catch.
            FileClose(upgdetails)
            ' will run backwards for newest
            For Uwm_int = Upgrade_Array_PosAt To 0 Step -1
                ' Stepping down from the last kept slot shows the lines in reverse file order.
                BGW_infomsg = AC_Upgrades(Uwm_int)
                ' The text before the first '>' is compared numerically against each Case, so "05"
                ' matches 5; other types are skipped.
                Select Case Mid(BGW_infomsg, 1, InStr(BGW_infomsg, ">", CompareMethod.Text) - 1) 'work out message type
                    Case 1
                        BGW_TempForecolor = System.Drawing.Color.Orange
                        BGW_TempBackcolor = System.Drawing.Color.White
                        BGW_Useapgfont = True
                    Case 2
                        BGW_TempForecolor = System.Drawing.Color.Chocolate
                        BGW_TempBackcolor = System.Drawing.Color.White
                        BGW_Useapgfont = True
                    Case 3
                        BGW_TempForecolor = acdb_graphics_backcolor_normal
                        BGW_TempBackcolor = acdb_graphics_forecolor_normal
                        BGW_Useapgfont = False
                    Case 4
                        BGW_TempForecolor = System.Drawing.Color.Transparent
                        BGW_TempBackcolor = System.Drawing.Color.Red
                        BGW_Useapgfont = False
                    Case 5
                        BGW_TempForecolor = System.Drawing.Color.PaleGreen
                        BGW_TempBackcolor = System.Drawing.Color.Blue
                        BGW_Useapgfont = False
                        info_panel_next_panel_top -= 2 ' reduce to tighten lines otherwisa double lines creater
                    Case 6
                        BGW_TempForecolor = System.Drawing.Color.Transparent
                        BGW_TempBackcolor = System.Drawing.Color.Blue
                        BGW_Useapgfont = False
                    Case Else
                        ' paint when you get to it
                        Continue For

                End Select
                ' After the type prefix is dropped, the message is the part before the first '<'
                ' and the date the part after it. They are shown as "date <> message", so "2>Fix
                ' released<d-m-y" is displayed as "d-m-y <> Fix released".
                BGW_infomsg = Mid(BGW_infomsg, InStr(BGW_infomsg, ">", CompareMethod.Text) + 1)
                upgtemp_string = Mid(BGW_infomsg, 1, InStr(BGW_infomsg, "<", CompareMethod.Text) - 1)
                upgdate_temp_string = Mid(BGW_infomsg, InStr(BGW_infomsg, "<", CompareMethod.Text) + 1)
                BGW_infomsg = upgdate_temp_string & " <> " & upgtemp_string
                'link fourth item is ALWAYS web site
                build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, BGW_infomsg, BGW_Useapgfont, "web site", BGW_TempBackcolor, BGW_TempForecolor, False)
            Next Uwm_int
            If more_messages_exist = True Then
                info_panel_next_panel_top = info_panel_next_panel_top + 15
                ' The "all" tag on this link makes a click call load_older_messages_all, which
                ' stacks the older lines below it.
                build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, "Load All Remaining Messages", True, "all", System.Drawing.Color.Green, acdb_graphics_settings_label_backcolor, False)
            End If
        End If
    End Sub

    Private Sub load_older_messages_all()
        Dim AC_Upgrades(0) As String
        Dim upgdetails As Integer
        Dim upgtemp_string As String
        Dim upgdate_temp_string As String
        Dim upgtemp_integer1 As Integer
        Dim upgtemp_integer2 As Integer
        Dim upgtemp_integer3 As Integer
        Dim upgtemp_date As DateTime
        Dim BGW_TempForecolor As System.Drawing.Color
        Dim BGW_TempBackcolor As System.Drawing.Color
        Dim BGW_Useapgfont As Boolean
        Dim Upgrade_Array_PosAt As Integer = -1
        Dim more_messages_exist As Boolean = False

        If My.Computer.FileSystem.FileExists(acdb_infomessages) Then
            ' load real info messages
            upgdetails = FreeFile()

            FileOpen(upgdetails, acdb_infomessages, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            While Not EOF(upgdetails)
                upgtemp_string = LineInput(upgdetails)
                If upgtemp_string <> "" Then
                    Try
                        upgdate_temp_string = Mid(upgtemp_string, InStr(upgtemp_string, "<", CompareMethod.Text) + 1)
                        upgtemp_integer1 = Val(Mid(upgdate_temp_string, 1, InStr(upgdate_temp_string, "-", CompareMethod.Text) - 1))
                        upgdate_temp_string = Mid(upgdate_temp_string, InStr(upgdate_temp_string, "-", CompareMethod.Text) + 1)
                        upgtemp_integer2 = Val(Mid(upgdate_temp_string, 1, InStr(upgdate_temp_string, "-", CompareMethod.Text) - 1))
                        upgdate_temp_string = Mid(upgdate_temp_string, InStr(upgdate_temp_string, "-", CompareMethod.Text) + 1)
                        upgtemp_integer3 = Val(upgdate_temp_string)
                        upgtemp_date = New DateTime(upgtemp_integer3, upgtemp_integer2, upgtemp_integer1)
                        ' could do case here possible to input different timescales
                        ' case for last day last week last month last three month
                        If DateDiff(DateInterval.Day, upgtemp_date, DateTime.Now) >= 28 Then
                            'add it to array used for upgrades improvements fixes
                            Upgrade_Array_PosAt = Upgrade_Array_PosAt + 1
                            ' Only lines with a day count of 28 or more are kept here, so a line
                            ' dated exactly 28 days ago is listed here and not by the 4-week
                            ' loader.
                            ReDim Preserve AC_Upgrades(Upgrade_Array_PosAt) ' will climb
                            AC_Upgrades(Upgrade_Array_PosAt) = upgtemp_string
                        Else
                            more_messages_exist = True
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End While
            FileClose(upgdetails)
            ' will run backwards for newest
            For Uwm_int = Upgrade_Array_PosAt To 0 Step -1
                ' Shown newest first by stepping down from the last kept slot, as in the 4-week
                ' loader. Type, colours and the "date <> message" form are worked out the same
                ' way.
                BGW_infomsg = AC_Upgrades(Uwm_int)
                Select Case Mid(BGW_infomsg, 1, InStr(BGW_infomsg, ">", CompareMethod.Text) - 1) 'work out message type
                    Case 1
                        BGW_TempForecolor = System.Drawing.Color.Orange
                        BGW_TempBackcolor = System.Drawing.Color.White
                        BGW_Useapgfont = True
                    Case 2
                        BGW_TempForecolor = System.Drawing.Color.Chocolate
                        BGW_TempBackcolor = System.Drawing.Color.White
                        BGW_Useapgfont = True
                    Case 3
                        BGW_TempForecolor = acdb_graphics_backcolor_normal
                        BGW_TempBackcolor = acdb_graphics_forecolor_normal
                        BGW_Useapgfont = False
                    Case 4
                        BGW_TempForecolor = System.Drawing.Color.Transparent
                        BGW_TempBackcolor = System.Drawing.Color.Red
                        BGW_Useapgfont = False
                    Case 5
                        BGW_TempForecolor = System.Drawing.Color.PaleGreen
                        BGW_TempBackcolor = System.Drawing.Color.Blue
                        BGW_Useapgfont = False
                        info_panel_next_panel_top -= 2 ' reduce to tighten lines otherwisa double lines creater
                    Case 6
                        BGW_TempForecolor = System.Drawing.Color.Transparent
                        BGW_TempBackcolor = System.Drawing.Color.Blue
                        BGW_Useapgfont = False
                    Case Else
                        ' paint when you get to it
                        Continue For

                End Select
                BGW_infomsg = Mid(BGW_infomsg, InStr(BGW_infomsg, ">", CompareMethod.Text) + 1)
                upgtemp_string = Mid(BGW_infomsg, 1, InStr(BGW_infomsg, "<", CompareMethod.Text) - 1)
                upgdate_temp_string = Mid(BGW_infomsg, InStr(BGW_infomsg, "<", CompareMethod.Text) + 1)
                BGW_infomsg = upgdate_temp_string & " <> " & upgtemp_string
                'link fourth item is ALWAYS web site
                build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, BGW_infomsg, BGW_Useapgfont, "web site", BGW_TempBackcolor, BGW_TempForecolor, False)
            Next Uwm_int
            info_panel_next_panel_top = info_panel_next_panel_top + 15
            ' Not clickable, so no click handler is attached and its "all" tag never triggers a
            ' load.
            build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, "End Of Messages", False, "all", System.Drawing.Color.Green, acdb_graphics_settings_label_backcolor, True)
            info_panel_next_panel_top = info_panel_next_panel_top + 15
            ' A second "Close X" at the foot of the list carries the same "close" tag as the
            ' header, so either one closes the list and saves the temp file.
            build_info_panel(Form1.Panel_Start_Right, info_panel_next_panel_top, "Close X", True, "close", System.Drawing.Color.Green, acdb_graphics_settings_label_backcolor, True)
        End If
    End Sub

End Module
