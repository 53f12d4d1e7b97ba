''' <summary>
''' Lists the entries of the vault data file and moves checked ones from their stored path back to
''' their original path. Each line of my_vault_datafile is parsed the same way into an index, an
''' area name, the original path and the stored path, and only entries whose stored file still
''' exists are shown. The list has two modes, switched by Button2, whose caption names the mode it
''' switches to: an area view that groups entries by area with a count, and a file view with one row
''' per entry plus a preview panel. Button3 restores the checked rows with restore_area or
''' restore_file, chosen by the current mode. A registry flag under acdb_registry_path marks the
''' form as open from Load until FormClosed.
''' </summary>
Public Class Form5

    ''' <summary>
    ''' Copies Form1's position and size so this form opens exactly over it, then starts in the area
    ''' view with the preview panel hidden.
    ''' </summary>
    Private Sub Form5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Top = Form1.Top
        Me.Left = Form1.Left
        Me.Width = Form1.Width
        Me.Height = Form1.Height

        buildlistarea()
        Panel1.Visible = False
        ' Leaves one left margin on the left and two on the right; with Left = 5 and a 400-pixel
        ' client width the list is 385 wide.
        CheckedListBox1.Width = Me.ClientRectangle.Width - CheckedListBox1.Left * 3
        ' The caption names the view Button2 switches to, so "Advanced View" means the area view
        ' is current; Resize, SelectedIndexChanged and Button3 all read this caption to know the
        ' mode.
        Me.Button2.Text = "Advanced View"
        Button1.Width = CheckedListBox1.Width
        Button2.Width = CheckedListBox1.Width
        Button3.Width = CheckedListBox1.Width

        ' Sets the "vault" value under the loaded key to True; Form5_FormClosed sets it back to
        ' False.
        My.Computer.Registry.SetValue(acdb_registry_path & "\loaded", "vault", True)

    End Sub

    ''' <summary>
    ''' Fills the file view with one row per entry as "index - area originalname", e.g. "12 - Docs
    ''' b.txt", where the name comes from the original path f.
    ''' </summary>
    Private Sub buildlistfiles()
        CheckedListBox1.Items.Clear()
        Dim freefileno As Integer, i As Double, t As String, d As String, f As String, n As String

        Try
            freefileno = FreeFile()
            FileOpen(freefileno, my_vault_datafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            ' Any exception, including a line missing the expected markers, leaves the Try and so
            ' stops reading; rows added before it stay.
            Do Until EOF(freefileno)
                t = LineInput(freefileno)

                'GET I 
                i = Mid(t, 1, InStr(t, ">") - 1)
                t = Mid(t, InStr(t, ">") + 1)

                'GET D 
                d = Mid(t, 1, InStr(t, "<") - 1)
                t = Mid(t, InStr(t, "<") + 1)
                ' Drops the text between "<" and the next ">", which is not used.
                t = Mid(t, InStr(t, ">") + 1)

                'GET F & N 
                f = Trim(Mid(t, 1, InStr(t, ">") - 1))
                t = Trim(Mid(t, InStr(t, ">") + 1))
                n = My.Computer.FileSystem.GetName(f)
                Dim file As String = My.Computer.FileSystem.GetName(t)

                ' Entries whose stored file no longer exists are left out.
                If My.Computer.FileSystem.FileExists(t) Then
                    CheckedListBox1.Items.Add(i & " - " & d & " " & n)
                End If
            Loop
        Catch ex As Exception
        End Try
        FileClose(freefileno)
    End Sub

    ''' <summary>
    ''' Builds the area view in two passes: first it collects each distinct area name having at
    ''' least one existing stored file, then it rescans the data file once per area to count those
    ''' entries and rewrites the row as, e.g., "Docs &lt; 2 Items &gt;".
    ''' </summary>
    Private Sub buildlistarea()
        Dim freefileno As Integer, count As Integer
        CheckedListBox1.Items.Clear()

        Dim t As String, i As Double, d As String, f As String, n As String, numberofitems As Double

        Try
            freefileno = FreeFile()
            FileOpen(freefileno, my_vault_datafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Do Until EOF(freefileno)
                t = LineInput(freefileno)

                'GET I 
                i = Mid(t, 1, InStr(t, ">") - 1)
                t = Mid(t, InStr(t, ">") + 1)

                'GET D 
                d = Mid(t, 1, InStr(t, "<") - 1)
                t = Mid(t, InStr(t, "<") + 1)
                t = Mid(t, InStr(t, ">") + 1)

                'GET F & N 
                f = Trim(Mid(t, 1, InStr(t, ">") - 1))
                t = Trim(Mid(t, InStr(t, ">") + 1))
                n = My.Computer.FileSystem.GetName(f)
                Dim file As String = My.Computer.FileSystem.GetName(t)

                Dim flag As Boolean = False
                ' A linear search of the rows already added keeps each area listed once; it can
                ' compare plain names because counts are only appended in the second pass.
                For count = 0 To CheckedListBox1.Items.Count - 1
                    If CheckedListBox1.Items(count) = d Then
                        flag = True
                        Exit For
                    End If
                Next

                If flag = False Then
                    If My.Computer.FileSystem.FileExists(t) Then
                        CheckedListBox1.Items.Add(d)
                    End If
                End If
            Loop
        Catch ex As Exception
        End Try
        FileClose(freefileno)

        'Count items per area
        Dim checkstring As String
        ' The data file is reopened from the start for every area, so the work grows with areas
        ' times lines.
        For count = 0 To CheckedListBox1.Items.Count - 1
            checkstring = CheckedListBox1.Items(count)
            numberofitems = 0
            freefileno = FreeFile()
            FileOpen(freefileno, my_vault_datafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Try
                Do Until EOF(freefileno)
                    t = LineInput(freefileno)

                    'GET I 
                    i = Mid(t, 1, InStr(t, ">") - 1)
                    t = Mid(t, InStr(t, ">") + 1)

                    'GET D 
                    d = Mid(t, 1, InStr(t, "<") - 1)
                    t = Mid(t, InStr(t, "<") + 1)
                    t = Mid(t, InStr(t, ">") + 1)

                    'GET F & N 
                    f = Trim(Mid(t, 1, InStr(t, ">") - 1))
                    t = Trim(Mid(t, InStr(t, ">") + 1))
                    n = My.Computer.FileSystem.GetName(f)
                    Dim file As String = My.Computer.FileSystem.GetName(t)

                    ' Counts only entries whose stored file exists, matching the first pass's
                    ' filter.
                    If d = checkstring Then
                        If My.Computer.FileSystem.FileExists(t) Then
                            numberofitems = numberofitems + 1
                        End If
                    End If
                Loop
            Catch ex As Exception
            End Try
            FileClose(freefileno)
            ' restore_area later recovers the area name by cutting this text at the first "<".
            CheckedListBox1.Items(count) = checkstring & " < " & numberofitems & " Items >"
        Next

    End Sub

    ''' <summary>
    ''' Lays the form out top to bottom: the list in the upper half, three buttons stacked beneath
    ''' it at list width, and TextBox1 filling the rest; Panel1 takes the right quarter beside them.
    ''' </summary>
    Private Sub Form5_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        With CheckedListBox1
            .Top = 5
            .Left = 5
            .Height = Me.ClientRectangle.Height / 2 - .Top
        End With

        With Panel1
            .Top = 5
            .Width = Me.ClientRectangle.Width / 4
            .Left = Me.ClientRectangle.Width - .Width - 5
            .Height = CheckedListBox1.Height
        End With

        ' In the file view (caption "Simple View") the list is narrowed by the panel's width so
        ' the two sit side by side.
        Select Case Me.Button2.Text
            Case "Advanced View"
                Panel1.Visible = False
                CheckedListBox1.Width = Me.ClientRectangle.Width - CheckedListBox1.Left * 3
            Case "Simple View"
                Panel1.Visible = True
                CheckedListBox1.Width = Me.ClientRectangle.Width - Panel1.Width - CheckedListBox1.Left * 3
        End Select

        With Button1
            .Top = CheckedListBox1.Top + CheckedListBox1.Height + 5
            .Left = 5
            .Width = CheckedListBox1.Width
        End With

        With Button2
            .Top = Button1.Top + Button1.Height + 5
            .Left = 5
            .Width = CheckedListBox1.Width
        End With

        With Button3
            .Top = Button2.Top + Button2.Height + 5
            .Left = 5
            .Width = CheckedListBox1.Width
        End With

        With TextBox1
            .Top = Button3.Top + Button3.Height + 10
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height - .Top - 5
        End With

        ' Overrides the earlier Height so the panel reaches down to the bottom of Button3 rather
        ' than just the list's bottom.
        Panel1.Height = Button3.Top + Button3.Height - Panel1.Top
    End Sub

    ''' <summary>
    ''' Checks every row; the per-item Try lets one failure pass without stopping the rest.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer
        For i = 0 To CheckedListBox1.Items.Count - 1
            Try
                CheckedListBox1.SetItemChecked(i, True)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Switches between the two views and rebuilds the list from the data file, so check marks are
    ''' lost on every switch; leaving the file view also hides and clears the preview.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Select Case Me.Button2.Text
            Case "Advanced View"
                Panel1.Visible = True
                CheckedListBox1.Width = Me.ClientRectangle.Width - Panel1.Width - CheckedListBox1.Left * 3
                Button2.Text = "Simple View"
                buildlistfiles()
            Case "Simple View"
                Panel1.Visible = False
                TextBox2.Visible = False
                TextBox2.Text = ""
                PictureBox1.Visible = False
                CheckedListBox1.Width = Me.ClientRectangle.Width - CheckedListBox1.Left * 3
                Button2.Text = "Advanced View"
                buildlistarea()
        End Select
        ' The buttons are resized here to follow the new list width.
        Button1.Width = CheckedListBox1.Width
        Button2.Width = CheckedListBox1.Width
        Button3.Width = CheckedListBox1.Width
    End Sub

    ''' <summary>
    ''' TextBox2 and PictureBox1 fill the same area under Label1; the selection handler shows at
    ''' most one of them.
    ''' </summary>
    Private Sub Panel1_Resize(sender As Object, e As EventArgs) Handles Panel1.Resize
        With Label1
            .Top = 2
            .Left = 2
            .Width = Panel1.ClientRectangle.Width - .Left * 2
        End With

        With TextBox2
            .Top = Label1.Top + Label1.Height + 2
            .Left = 5
            .Width = Panel1.ClientRectangle.Width - .Left * 2
            .Height = Panel1.ClientRectangle.Height - .Top - 5
        End With

        With PictureBox1
            .Top = Label1.Top + Label1.Height + 2
            .Left = 5
            .Width = Panel1.ClientRectangle.Width - .Left * 2
            .Height = Panel1.ClientRectangle.Height - .Top - 5
        End With

    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        ' Previews exist only in the file view.
        If Button2.Text = "Advanced View" Then
            Exit Sub
        End If

        Dim selected As String = CheckedListBox1.SelectedItem
        ' Rows without "-" are skipped; otherwise the text before the first "-" is the entry
        ' index, e.g. "12 - Docs b.txt" gives 12.
        If InStr(selected, "-") = 0 Then
            Exit Sub
        End If
        Dim prevdir As Double = Mid(selected, 1, InStr(selected, "-") - 1)
        Dim empty As String

        Dim t As String, i As Double, d As String, f As String, n As String
        Dim freefileno As Integer

        freefileno = FreeFile()
        FileOpen(freefileno, my_vault_datafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        ' Stops at the first line whose index matches; if none matches, the preview is left as it
        ' was.
        Do Until EOF(freefileno)
            t = LineInput(freefileno)

            'GET I 
            i = Mid(t, 1, InStr(t, ">") - 1)
            t = Mid(t, InStr(t, ">") + 1)

            'GET D 
            d = Mid(t, 1, InStr(t, "<") - 1)
            t = Mid(t, InStr(t, "<") + 1)
            t = Mid(t, InStr(t, ">") + 1)

            'GET F & N
            f = Trim(Mid(t, 1, InStr(t, ">") - 1))
            t = Trim(Mid(t, InStr(t, ">") + 1))
            n = My.Computer.FileSystem.GetName(f)
            Dim file As String = My.Computer.FileSystem.GetName(t)

            If prevdir = i Then
                PictureBox1.Visible = False
                TextBox2.Visible = False
                Dim fi As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(t)
                ' Text preview for .txt, .dat and .log, image preview for .bmp and .png, and a
                ' fixed message for other extensions or when loading fails.
                Select Case fi.Extension
                    Case ".txt", ".dat", ".log"
                        TextBox2.Visible = True
                        Try
                            TextBox2.Text = My.Computer.FileSystem.ReadAllText(t)
                        Catch ex As Exception
                            TextBox2.Text = "Preview Not Available"
                        End Try
                    Case ".bmp", ".png"
                        PictureBox1.Visible = True
                        Try
                            ' Image.FromFile keeps the file locked while the image lives, so the
                            ' previous image is disposed before the next is loaded.
                            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                            PictureBox1.Image = Image.FromFile(t)
                        Catch ex As Exception
                            PictureBox1.Visible = False
                            TextBox2.Visible = True
                            TextBox2.Text = "Preview Not Available"
                        End Try
                    Case Else
                        PictureBox1.Visible = False
                        TextBox2.Visible = True
                        TextBox2.Text = "Preview Not Available"
                End Select
                Exit Do
            End If
        Loop
        FileClose(freefileno)
    End Sub

    ''' <summary>
    ''' Disposing the preview image releases its file lock, so the previewed file can be moved by
    ''' the restore that follows.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        TextBox2.Text = ""
        If PictureBox1.Image IsNot Nothing Then
            PictureBox1.Image.Dispose()
        End If
        PictureBox1.Image = Nothing

        Select Case Me.Button2.Text
            Case "Advanced View"
                restore_area()
            Case "Simple View"
                restore_file()
        End Select
    End Sub

    ''' <summary>
    ''' For each checked row, finds its entry by index and moves the stored file back to its
    ''' original path; the row is removed only when the move succeeds.
    ''' </summary>
    Private Sub restore_file()
        Dim t As String
        Dim prevdir As Double
        Dim d As String
        ' One file number serves every row because each open is closed before the next.
        Dim freefileno As Integer = FreeFile()
        Dim count As Integer, item As String, i As Double, n As String, f As String

        ' Walking backward keeps RemoveAt from shifting the indexes of rows not yet visited.
        For count = CheckedListBox1.Items.Count - 1 To 0 Step -1
            If CheckedListBox1.GetItemChecked(count) Then
                item = CheckedListBox1.Items(count)
                prevdir = Mid(item, 1, InStr(item, "-") - 1)

                FileOpen(freefileno, my_vault_datafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                Do Until EOF(freefileno)
                    t = LineInput(freefileno)

                    'GET I 
                    i = Mid(t, 1, InStr(t, ">") - 1)
                    t = Mid(t, InStr(t, ">") + 1)

                    'GET D 
                    d = Mid(t, 1, InStr(t, "<") - 1)
                    t = Mid(t, InStr(t, "<") + 1)
                    t = Mid(t, InStr(t, ">") + 1)

                    'GET F & N 
                    f = Trim(Mid(t, 1, InStr(t, ">") - 1))
                    t = Trim(Mid(t, InStr(t, ">") + 1))
                    n = My.Computer.FileSystem.GetName(f)
                    Dim file As String = My.Computer.FileSystem.GetName(t)

                    If prevdir = i Then
                        Try
                            My.Computer.FileSystem.MoveFile(t, f)
                            CheckedListBox1.Items.RemoveAt(count)
                        Catch ex As Exception
                        End Try
                        Exit Do
                    End If
                Loop
                FileClose(freefileno)
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each checked area row, moves every entry of that area back to its original path,
    ''' ignoring failed moves, then removes the row regardless of the outcome.
    ''' </summary>
    Private Sub restore_area()
        Dim t, area As String
        Dim prevdir As Double
        Dim d As String
        Dim freefileno As Integer = FreeFile()
        Dim count As Integer, item As String, i As Double, n As String, f As String

        For count = CheckedListBox1.Items.Count - 1 To 0 Step -1
            If CheckedListBox1.GetItemChecked(count) Then
                area = CheckedListBox1.Items(count)
                ' "Docs < 2 Items >" becomes "Docs "; both sides are trimmed in the comparison
                ' below.
                area = Mid(area, 1, InStr(area, "<") - 1)

                FileOpen(freefileno, my_vault_datafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                Try
                    Do Until EOF(freefileno)
                        t = LineInput(freefileno)

                        'GET I 
                        i = Mid(t, 1, InStr(t, ">") - 1)
                        t = Mid(t, InStr(t, ">") + 1)

                        'GET D 
                        d = Mid(t, 1, InStr(t, "<") - 1)
                        t = Mid(t, InStr(t, "<") + 1)
                        t = Mid(t, InStr(t, ">") + 1)

                        'GET F & N
                        f = Trim(Mid(t, 1, InStr(t, ">") - 1))
                        t = Trim(Mid(t, InStr(t, ">") + 1))
                        n = My.Computer.FileSystem.GetName(f)
                        Dim file As String = My.Computer.FileSystem.GetName(t)

                        If Trim(d) = Trim(area) Then
                            Try
                                My.Computer.FileSystem.MoveFile(t, f)
                            Catch ex As Exception
                            End Try
                        End If
                    Loop
                Catch ex As Exception
                End Try
                FileClose(freefileno)
                CheckedListBox1.Items.RemoveAt(count)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the flag set in Form5_Load.
    ''' </summary>
    Private Sub Form5_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        My.Computer.Registry.SetValue(acdb_registry_path & "\loaded", "vault", False)
    End Sub
End Class
