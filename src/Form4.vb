''' <summary>
''' A licence window that covers Form1's client area and opens on one of four tabs, chosen by
''' ac3_pro_version. Opening the second tab fills TextBox1 from the "Licence" registry value under
''' acdb_registry_path. Opening the third tab builds a summary in Label3 from the "Date Pro" and
''' "Licence" values. Resizing cascades: the form stretches TabControl1, the tab control stretches
''' every page, and each page's own resize handler lays out its picture button and label and draws a
''' logo. TextBox1's height feeds all three page layouts, but only TabPage2's handler positions it.
''' </summary>
Public Class Form4

    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The top skips Form1's border and title bar, which is outer height minus client height.
        ' With Form1 at Top 100, Height 600 and client height 570, this form starts at 130 and is
        ' 570 high, so it sits exactly over Form1's client area.
        Me.Top = Form1.Top + (Form1.Height - Form1.ClientRectangle.Height)
        Me.Left = Form1.Left
        Me.Width = Form1.Width
        Me.Height = Form1.ClientRectangle.Height

        Me.Text = Application.ProductName & " Licence"
        Me.Icon = Form1.Icon
        Me.ShowInTaskbar = False
        Me.BringToFront()

        ' Values outside 0 to 3 match no case, so whichever tab the designer left selected stays
        ' selected.
        Select Case ac3_pro_version
            Case 0
                Me.TabControl1.SelectTab(Me.TabPage1)
            Case 1
                Me.TabControl1.SelectTab(Me.TabPage2)
            Case 2
                Me.TabControl1.SelectTab(Me.TabPage3)
            Case 3
                Me.TabControl1.SelectTab(Me.TabPage4)
        End Select

        Me.Button3.Select()

    End Sub

    Private Sub Form4_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        With Me.TabControl1
            .Top = 5
            .Left = 5
            ' The 5-pixel offsets are applied on both sides, so a 700-wide client area gives a
            ' 690-wide tab control.
            .Width = (Me.ClientRectangle.Width) - (.Left * 2)
            .Height = (Me.ClientRectangle.Height) - (.Top * 2)
        End With
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        ' Index 1 is TabPage2, the page whose layout places TextBox1.
        If Me.TabControl1.SelectedIndex = 1 Then
            'Is [Enter Code] Tab
            Me.TextBox1.Text = "Enter Licence Code"

            ' Any registry error is swallowed, which leaves the prompt text in the box.
            Try
                Dim licence As String

                licence = My.Computer.Registry.GetValue(acdb_registry_path, "Licence", Nothing)

                ' GetValue returns the given default Nothing when the value is missing. A VB
                ' string comparison treats Nothing and an empty string as equal, so an empty
                ' stored value also keeps the prompt.
                If licence <> Nothing Then
                    Me.TextBox1.Text = licence
                End If

            Catch ex As Exception

            End Try
        End If

        ' Index 2 is TabPage3, whose Label3 receives the summary text.
        If Me.TabControl1.SelectedIndex = 2 Then
            'Is [Licence]TAB

            Dim licence_details As String
            licence_details = Nothing

            Dim licence_date As Date
            Dim licence_expiry As Date

            licence_details = "...atomiccleaner3 PRO..."

            Try
                ' If the read or the conversion fails, the Catch leaves both dates at Date's
                ' default value, and the summary below still prints them.
                licence_date = My.Computer.Registry.GetValue(acdb_registry_path, "Date Pro", Nothing)
                ' Expiry is the same month and day one year later, so 15 March 2023 gives 15 March
                ' 2024. A 29 February date has no match in the next year, so the constructor
                ' throws here; expiry then stays at the default while licence_date keeps the value
                ' read.
                licence_expiry = New Date((licence_date.Year + 1), licence_date.Month, licence_date.Day)

            Catch ex As Exception

            End Try

            licence_details = licence_details + vbCrLf
            licence_details = licence_details + vbCrLf + "Thank You for Upgrading to atomiccleaner3 PRO Version"
            licence_details = licence_details + vbCrLf
            licence_details = licence_details + vbCrLf + "Your Current Licence"
            licence_details = licence_details + vbCrLf
            licence_details = licence_details + vbCrLf + "Date Of Upgrade  :  " + licence_date.ToLongDateString()
            licence_details = licence_details + vbCrLf + "Date Of Expiry      :  " + licence_expiry.ToLongDateString()
            licence_details = licence_details + vbCrLf
            ' This line joins the registry Object with & rather than +, so a missing value adds
            ' nothing after "Licence : ".
            licence_details = licence_details + vbCrLf + "Licence : " & My.Computer.Registry.GetValue(acdb_registry_path, "Licence", Nothing)


            Me.Label3.Text = licence_details
        End If

    End Sub

    ''' <summary>
    ''' Each page is set to the tab control's client rectangle and takes the form's background
    ''' colour. A page that rejects a setting is skipped without error, and the loop goes on to the
    ''' next page.
    ''' </summary>
    Private Sub TabControl1_Resize(sender As Object, e As EventArgs) Handles TabControl1.Resize
        Dim tab As TabPage
        For Each tab In Me.TabControl1.TabPages
            Try
                With tab
                    .Top = 0
                    .Left = 0
                    .Width = Me.TabControl1.ClientRectangle.Width
                    .Height = Me.TabControl1.ClientRectangle.Height
                    .BackColor = Me.BackColor
                End With
            Catch ex As Exception

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Lays out TabPage1 with pb_btn1 in the bottom-right corner and Label1 filling the space above
    ''' it, then paints a logo into Label1's image.
    ''' </summary>
    Private Sub TabPage1_Resize(sender As Object, e As EventArgs) Handles TabPage1.Resize
        ' The height band is a ninth of the form's client height, while the width cap is a seventh
        ' of the page. For example, a 450-high form and a 700-wide page give box_max_height 50,
        ' box_max_width 100, a margin band of 10 and a top margin of 20.
        Dim box_max_height As Double = ((Me.ClientRectangle.Height) / 9)
        Dim box_max_width As Double = (TabPage1.ClientRectangle.Width) / 7
        Dim box_max_height_margin As Double = (box_max_height / 5)
        Dim box_top_margin As Double = (box_max_height - box_max_height_margin) / 2
        Dim box_left_margin As Double = box_top_margin
        Dim bitmap_height As Double = My.Resources.okay.Height
        Dim bitmap_width As Double = My.Resources.okay.Width
        Dim ratio As Double = bitmap_width / bitmap_height

        ' The loops move the width in steps of one pixel, so a fractional cap is overshot when
        ' growing. For example, a 120-wide image shrinks to exactly 100, while an 80-wide image
        ' grows toward a 100.5 cap and stops at 101.
        If bitmap_width > box_max_width Then
            While bitmap_width > box_max_width
                bitmap_width = bitmap_width - 1
            End While
        Else
            While bitmap_width < box_max_width
                bitmap_width = bitmap_width + 1
            End While
        End If

        ' The height follows the image's aspect ratio so the button is not distorted.
        bitmap_height = bitmap_width / ratio

        ' The height must fit the margin band, a fifth of the band height, and the width is then
        ' rederived from the ratio. For example, a 200x50 image (ratio 4) scaled to width 100 has
        ' height 25. That exceeds 10, so it drops to 10 and the width becomes 40.
        If bitmap_height > box_max_height_margin Then
            While bitmap_height > box_max_height_margin
                bitmap_height = bitmap_height - 1
            End While

            bitmap_width = bitmap_height * ratio
        End If


        'PictureBox

        With Me.pb_btn1


            .Height = bitmap_height
            ' These lines anchor the button to the bottom-right corner, inset by the same margin
            ' on both axes.
            .Top = Me.TabPage1.ClientRectangle.Height - bitmap_height - box_top_margin
            .Left = Me.TabPage1.ClientRectangle.Width - bitmap_width - box_left_margin
            .Width = bitmap_width
            .BackgroundImage = My.Resources.okay

        End With

        With Me.Label1
            .Top = box_top_margin
            .Left = box_left_margin
            .Width = (Me.TabPage1.ClientRectangle.Width) - (.Left * 2)
            ' Page height minus (page height minus pb_btn1.Top) reduces to pb_btn1.Top. The label
            ' therefore ends TextBox1's height plus four margins above the button, leaving the
            ' same text-box row that TabPage2 fills.
            .Height = Me.TabPage1.ClientRectangle.Height - (Me.TabPage1.ClientRectangle.Height - Me.pb_btn1.Top) - Me.TextBox1.Height - (box_top_margin * 4)
        End With


        Dim canvas1 As Bitmap
        ' The canvas matches Label1's client size, so the drawing below works in label pixels.
        canvas1 = New Bitmap(Me.Label1.ClientRectangle.Width, Me.Label1.ClientRectangle.Height)

        Dim graphic1 As Graphics
        graphic1 = Graphics.FromImage(canvas1)


        With Me.Label1
            Try
                graphic1.Clear(Color.Transparent)
                Dim area_source As Rectangle
                ' Only the top-left three quarters of the logo is used on each axis. A 400x200
                ' logo gives a 300x150 source area.
                area_source = New Rectangle(0, 0, ((My.Resources.logo_transparent.Width) / 4) * 3, ((My.Resources.logo_transparent.Height) / 4) * 3)
                ' The destination is a square whose side is the larger of two thirds of the
                ' label's width or height, pushed to the bottom-right corner. For a 600x300 label
                ' the side is 400 at (200, -100), so the top of the square is clipped off the
                ' canvas.
                Dim marginwidth As Double = (.Width) / 3
                Dim marginheight As Double = (.Height) / 3
                Dim width_destination As Double = (canvas1.Width) - marginwidth
                Dim height_destination As Double = (canvas1.Height) - marginheight

                If width_destination > height_destination Then
                    height_destination = width_destination
                ElseIf height_destination > width_destination Then
                    width_destination = height_destination
                End If

                Dim area_destination As Rectangle
                area_destination = New Rectangle((canvas1.Width) - width_destination, (canvas1.Height) - height_destination, width_destination, height_destination)

                graphic1.DrawImage(My.Resources.logo_transparent, area_destination, area_source, GraphicsUnit.Pixel)
                ' The label's previous bitmap from the last resize is disposed before the new
                ' canvas replaces it. The label then holds the canvas until the next resize.
                If .Image IsNot Nothing Then .Image.Dispose()
                .Image = canvas1
                .BackColor = Me.BackColor

            Catch ex As Exception

            End Try
        End With
        ' Only the drawing surface is released here. The canvas must stay alive because it is now
        ' Label1's image.
        graphic1.Dispose()

    End Sub

    Private Sub pb_btn1_Click(sender As Object, e As EventArgs) Handles pb_btn1.Click
        Dim adress As String
        adress = AC_URL_Upgrade2Pro
        ' Process.Start hands the AC_URL_Upgrade2Pro string to the shell, which opens it with the
        ' associated program.
        System.Diagnostics.Process.Start(adress)
    End Sub

    Private Sub pb_btn1_MouseLeave(sender As Object, e As EventArgs) Handles pb_btn1.MouseLeave
        ' Restores the normal image once the pointer leaves the button, undoing the hover image
        ' set by MouseMove.
        Me.pb_btn1.BackgroundImage = My.Resources.okay
    End Sub

    Private Sub pb_btn1_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_btn1.MouseMove
        Me.pb_btn1.BackgroundImage = My.Resources.okayhover
    End Sub

    ''' <summary>
    ''' Uses the same sizing as TabPage1_Resize, applied to pb_btn2 and Label2. It also places
    ''' TextBox1 in the row that every label layout reserves.
    ''' </summary>
    Private Sub TabPage2_Resize(sender As Object, e As EventArgs) Handles TabPage2.Resize
        Dim box_max_height As Double = ((Me.ClientRectangle.Height) / 9)
        Dim box_max_width As Double = (TabPage2.ClientRectangle.Width) / 7
        Dim box_max_height_margin As Double = (box_max_height / 5)
        Dim box_top_margin As Double = (box_max_height - box_max_height_margin) / 2
        Dim box_left_margin As Double = box_top_margin
        Dim bitmap_height As Double = My.Resources.okay.Height
        Dim bitmap_width As Double = My.Resources.okay.Width
        Dim ratio As Double = bitmap_width / bitmap_height

        If bitmap_width > box_max_width Then
            While bitmap_width > box_max_width
                bitmap_width = bitmap_width - 1
            End While
        Else
            While bitmap_width < box_max_width
                bitmap_width = bitmap_width + 1
            End While
        End If

        bitmap_height = bitmap_width / ratio

        If bitmap_height > box_max_height_margin Then
            While bitmap_height > box_max_height_margin
                bitmap_height = bitmap_height - 1
            End While

            bitmap_width = bitmap_height * ratio
        End If


        'PictureBox

        With Me.pb_btn2


            .Height = bitmap_height
            .Top = Me.TabPage2.ClientRectangle.Height - bitmap_height - box_top_margin
            .Left = Me.TabPage2.ClientRectangle.Width - bitmap_width - box_left_margin
            .Width = bitmap_width
            .BackgroundImage = My.Resources.okay

        End With

        With Me.Label2
            .Top = box_top_margin
            .Left = box_left_margin
            .Width = (Me.TabPage2.ClientRectangle.Width) - (.Left * 2)
            .Height = Me.TabPage2.ClientRectangle.Height - (Me.TabPage2.ClientRectangle.Height - Me.pb_btn2.Top) - Me.TextBox1.Height - (box_top_margin * 4)
        End With

        ' The text box sits one margin below Label2 and keeps its own height. Of the four margins
        ' reserved above pb_btn2, this one comes before the text box and the rest fall between the
        ' text box and the button.
        With Me.TextBox1
            .Top = Me.Label2.Top + Me.Label2.Height + box_top_margin
            .Left = box_left_margin
            .Width = (Me.TabPage2.ClientRectangle.Width) - (.Left * 2)
        End With

        Dim canvas1 As Bitmap
        canvas1 = New Bitmap(Me.Label2.ClientRectangle.Width, Me.Label2.ClientRectangle.Height)

        Dim graphic1 As Graphics
        graphic1 = Graphics.FromImage(canvas1)


        With Me.Label2
            Try
                graphic1.Clear(Color.Transparent)
                Dim area_source As Rectangle
                area_source = New Rectangle(0, 0, ((My.Resources.logo_transparent.Width) / 4) * 3, ((My.Resources.logo_transparent.Height) / 4) * 3)
                Dim marginwidth As Double = (.Width) / 3
                Dim marginheight As Double = (.Height) / 3
                Dim width_destination As Double = (canvas1.Width) - marginwidth
                Dim height_destination As Double = (canvas1.Height) - marginheight

                If width_destination > height_destination Then
                    height_destination = width_destination
                ElseIf height_destination > width_destination Then
                    width_destination = height_destination
                End If

                Dim area_destination As Rectangle
                area_destination = New Rectangle((canvas1.Width) - width_destination, (canvas1.Height) - height_destination, width_destination, height_destination)

                graphic1.DrawImage(My.Resources.logo_transparent, area_destination, area_source, GraphicsUnit.Pixel)
                If .Image IsNot Nothing Then .Image.Dispose()
                .Image = canvas1
                .BackColor = Me.BackColor

            Catch ex As Exception

            End Try
        End With
        graphic1.Dispose()
    End Sub

    Private Sub pb_btn2_MouseClick(sender As Object, e As MouseEventArgs) Handles pb_btn2.MouseClick
    End Sub

    Private Sub pb_btn2_MouseLeave(sender As Object, e As EventArgs) Handles pb_btn2.MouseLeave
        Me.pb_btn2.BackgroundImage = My.Resources.okay
    End Sub

    Private Sub pb_btn2_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_btn2.MouseMove
        Me.pb_btn2.BackgroundImage = My.Resources.okayhover
    End Sub

    ''' <summary>
    ''' Uses the same layout as TabPage1_Resize for pb_btn3 and Label3. Label3's drawn logo sits
    ''' under the licence summary text that TabControl1_SelectedIndexChanged writes into the same
    ''' label.
    ''' </summary>
    Private Sub TabPage3_Resize(sender As Object, e As EventArgs) Handles TabPage3.Resize
        Dim box_max_height As Double = ((Me.ClientRectangle.Height) / 9)
        Dim box_max_width As Double = (TabPage3.ClientRectangle.Width) / 7
        Dim box_max_height_margin As Double = (box_max_height / 5)
        Dim box_top_margin As Double = (box_max_height - box_max_height_margin) / 2
        Dim box_left_margin As Double = box_top_margin
        Dim bitmap_height As Double = My.Resources.okay.Height
        Dim bitmap_width As Double = My.Resources.okay.Width
        Dim ratio As Double = bitmap_width / bitmap_height

        If bitmap_width > box_max_width Then
            While bitmap_width > box_max_width
                bitmap_width = bitmap_width - 1
            End While
        Else
            While bitmap_width < box_max_width
                bitmap_width = bitmap_width + 1
            End While
        End If

        bitmap_height = bitmap_width / ratio

        If bitmap_height > box_max_height_margin Then
            While bitmap_height > box_max_height_margin
                bitmap_height = bitmap_height - 1
            End While

            bitmap_width = bitmap_height * ratio
        End If


        'PictureBox

        With Me.pb_btn3


            .Height = bitmap_height
            .Top = Me.TabPage3.ClientRectangle.Height - bitmap_height - box_top_margin
            .Left = Me.TabPage3.ClientRectangle.Width - bitmap_width - box_left_margin
            .Width = bitmap_width
            .BackgroundImage = My.Resources.okay

        End With

        With Me.Label3
            .Top = box_top_margin
            .Left = box_left_margin
            .Width = (Me.TabPage3.ClientRectangle.Width) - (.Left * 2)
            .Height = Me.TabPage3.ClientRectangle.Height - (Me.TabPage3.ClientRectangle.Height - Me.pb_btn3.Top) - Me.TextBox1.Height - (box_top_margin * 4)
        End With

        Dim canvas1 As Bitmap
        canvas1 = New Bitmap(Me.Label3.ClientRectangle.Width, Me.Label3.ClientRectangle.Height)

        Dim graphic1 As Graphics
        graphic1 = Graphics.FromImage(canvas1)


        With Me.Label3
            Try
                graphic1.Clear(Color.Transparent)
                Dim area_source As Rectangle
                area_source = New Rectangle(0, 0, ((My.Resources.logo_transparent.Width) / 4) * 3, ((My.Resources.logo_transparent.Height) / 4) * 3)
                Dim marginwidth As Double = (.Width) / 3
                Dim marginheight As Double = (.Height) / 3
                Dim width_destination As Double = (canvas1.Width) - marginwidth
                Dim height_destination As Double = (canvas1.Height) - marginheight

                If width_destination > height_destination Then
                    height_destination = width_destination
                ElseIf height_destination > width_destination Then
                    width_destination = height_destination
                End If

                Dim area_destination As Rectangle
                area_destination = New Rectangle((canvas1.Width) - width_destination, (canvas1.Height) - height_destination, width_destination, height_destination)

                graphic1.DrawImage(My.Resources.logo_transparent, area_destination, area_source, GraphicsUnit.Pixel)
                If .Image IsNot Nothing Then .Image.Dispose()
                .Image = canvas1
                .BackColor = Me.BackColor

            Catch ex As Exception

            End Try
        End With
        graphic1.Dispose()
    End Sub

    Private Sub pb_btn3_MouseClick(sender As Object, e As MouseEventArgs) Handles pb_btn3.MouseClick
    End Sub

    Private Sub pb_btn3_MouseLeave(sender As Object, e As EventArgs) Handles pb_btn3.MouseLeave
        Me.pb_btn3.BackgroundImage = My.Resources.okay
    End Sub

    Private Sub pb_btn3_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_btn3.MouseMove
        Me.pb_btn3.BackgroundImage = My.Resources.okayhover
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_Enter(sender As Object, e As EventArgs) Handles TextBox1.Enter
        ' Selecting everything on entry means typing replaces the prompt or the stored licence
        ' instead of adding to it.
        Me.TextBox1.SelectAll()
    End Sub

End Class
