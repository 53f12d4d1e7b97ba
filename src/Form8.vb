Option Compare Text

Public Class Form8
    Private Sub Form8_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Width = My.Computer.Screen.WorkingArea.Width / 10
        ' Width is a tenth of the working area but at least 160 px.
        If Me.Width < 160 Then Me.Width = 160
        Me.Height = My.Computer.Screen.WorkingArea.Height / 3

        ' Starts 20 px below the working area so it is hidden before sliding in.
        Me.Top = My.Computer.Screen.WorkingArea.Height + 20
        Me.Left = My.Computer.Screen.WorkingArea.Width - Me.Width - 10

        create_background()

        Timer1.Enabled = True
        Me.Refresh()

        ' This flag is true only while the notice is open and is cleared in FormClosed.
        My.Computer.Registry.SetValue(acdb_registry_path + "\loaded", "fug", True)
    End Sub

    Private Sub Form8_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        With Label1
            .Top = 5
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
        End With
        With ProgressBar1
            .Top = Me.ClientRectangle.Height - 5 - .Height
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
        End With
        With Label2
            .Top = ProgressBar1.Top - 5 - .Height
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
        End With
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabled first so no further tick runs while the slide loop blocks.
        Timer1.Enabled = False

        ' Moves up 5 px every 10 ms until the bottom edge is 10 px above the working area's
        ' bottom.
        Do Until (Me.Top + Me.Height + 10 <= My.Computer.Screen.WorkingArea.Height)
            Me.Top = Me.Top - 5
            System.Threading.Thread.Sleep(10)
        Loop
        Timer2.Enabled = True
        install_licence()
    End Sub

    Private Sub install_licence()
        Dim date_now As DateTime

        Try
            ' Keys are looked up by the date 350 days before today, not by today's date.
            date_now = DateAdd(DateInterval.Day, -350, Now.Date())
        Catch ex As Exception
            write_error("timer", "form8", "unable to extract date", ex.Message)
            MsgBox("An error occured. Unable to set licence")
            Me.Close()
            Exit Sub
        End Try

        Dim TxtBxLines As New TextBox
        With TxtBxLines
            .Multiline = True
            .Text = My.Resources.ac3keys
        End With
        Dim base_line As Integer
        Dim line_date As Date
        Dim keylines As String
        Try
            Dim line As String

            line = TxtBxLines.Lines(0)
            Try
                line_date = CDate(Mid(line, 1, InStr(line, ">") - 1))
                base_line = DateDiff(DateInterval.Day, line_date, date_now)
            Catch ex As Exception
                base_line = 0
            End Try

            For i = base_line To TxtBxLines.Lines.Count - 1
                line = TxtBxLines.Lines(i)

                Try
                    ' Only an exact date match ends the search. Lines that fail to parse are
                    ' skipped by the empty catch.
                    line_date = CDate(Mid(line, 1, InStr(line, ">") - 1))

                    If line_date = date_now Then
                        keylines = Mid(line, InStr(line, ">") + 1)
                        GoTo licence_found
                    Else
                        ProgressBar1.Value = (i / TxtBxLines.Lines.Count) * 100
                    End If

                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            write_error("timer", "form8", "unable to extract code from file", ex.Message)
        End Try
        ' Reached when no line matches the date or the list can't be read.
        MsgBox("An error occured. Unable to set licence")
        Me.Close()
        Exit Sub

licence_found:
        My.Computer.Registry.SetValue(acdb_registry_path, "Date Pro", line_date)
        My.Computer.Registry.SetValue(acdb_registry_path, "Licence", Trim(keylines))
        My.Computer.Registry.SetValue(acdb_registry_path, "Check fug", True)

        For j = ProgressBar1.Value To 100
            ProgressBar1.Value = j
            System.Threading.Thread.Sleep(25)
        Next
        Form1.build_topbanner()
    End Sub

    Private Sub create_background()
        Dim pixels As Integer = 3
        Dim bmap1 As New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics
        g = Graphics.FromImage(bmap1)
        Try
            g.Clear(Color.FromArgb(0, 255, 192, 128))

            For y = 0 To pixels
                g.DrawLine(Pens.LightSlateGray, 0, y, bmap1.Width, y)
            Next

            For x = 0 To pixels
                g.DrawLine(Pens.LightSlateGray, x, 0, x, bmap1.Height)
            Next

            For x = 0 To pixels
                g.DrawLine(Pens.DarkGray, bmap1.Width - x - 1, x, bmap1.Width - x - 1, bmap1.Height)
            Next

            For y = 0 To pixels
                g.DrawLine(Pens.DarkGray, y, bmap1.Height - y - 1, bmap1.Width, bmap1.Height - y - 1)
            Next

            Dim area_for_logo As Rectangle
            area_for_logo = New Rectangle(5, Label1.Top + Label1.Height + 5, bmap1.Width - 10, Label2.Top - 5 - (Label1.Top + Label1.Height + 5))

            ' Shrinks the logo area to a square of the shorter side, centred.
            If area_for_logo.Height < area_for_logo.Width Then
                area_for_logo = New Rectangle((bmap1.Width - area_for_logo.Height) / 2, area_for_logo.Top, area_for_logo.Height, area_for_logo.Height)
            End If
            If area_for_logo.Height > area_for_logo.Width Then
                area_for_logo = New Rectangle(area_for_logo.Left, area_for_logo.Top + ((area_for_logo.Height / 2) - (area_for_logo.Width / 2)), area_for_logo.Width, area_for_logo.Width)
            End If

            Dim logo_area As New Rectangle(0, 0, My.Resources.logo_transparent.Width, My.Resources.logo_transparent.Height)
            g.DrawImage(My.Resources.logo_transparent, area_for_logo, logo_area, GraphicsUnit.Pixel)

            Me.BackgroundImage = bmap1
        Catch ex As Exception
            Me.BackColor = Color.FromArgb(255, 255, 192, 128)
        End Try
        g.Dispose()
    End Sub

    Private Sub Form8_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        My.Computer.Registry.SetValue(acdb_registry_path + "\loaded", "fug", False)
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Me.Close()
    End Sub
End Class
