''' <summary>
''' Builds the right-hand page for removing the Windows hibernation file and runs its two buttons.
''' build_hibernation_page resets the left-panel buttons and clears the right panel. It then calls
''' check_hyberfil_size, which expands the hiberfil path through check_for_dos_pathtype and sets
''' haltprogress when no file is found. That flag picks either an enable button with a notice, or
''' the file size, a delete button and a read-only log box. The fields hiberfil, haltprogress and
''' tbdetails are shared by every method, and both click handlers finish by rebuilding the page.
''' </summary>
Module Module9

    ''' <summary>
    ''' Set only by check_hyberfil_size: True when the expanded hiberfil path does not exist.
    ''' build_hibernation_page reads it to choose which controls to show.
    ''' </summary>
    Dim haltprogress As Boolean
    ''' <summary>
    ''' Starts in %variable% form. check_for_dos_pathtype rewrites this field in place once a
    ''' matching environment variable is found, so every later call sees the expanded path.
    ''' </summary>
    Dim hiberfil As String = "%homedrive%\hiberfil.sys"
    ''' <summary>
    ''' Replaced with a new TextBox on every page build. The click handlers write their progress
    ''' into whichever instance is current.
    ''' </summary>
    Dim tbdetails As TextBox

    '-----------------------------------------------------------------------'
    ' check the string incase it is below root, has path then filename
    ' by setting a cutpoint to start extracting from
    ' check for %env% variable at beginning of path
    ' if it is substitute valid path in place of % value
    ' l(n) = length of %env% string
    ' cut point = 3 + l(n)      from(x)
    ' returns the pathname & filename relative to %env_var%
    '-----------------------------------------------------------------------'
    Private Function check_for_dos_pathtype(ByRef hiberfil As String)

        ' Works on a copy of the input. Keys and values come from two separate
        ' GetEnvironmentVariables calls and are read by the same index in the loop at the end.
        Dim env_var As String = hiberfil
        Dim env_vars As ICollection = System.Environment.GetEnvironmentVariables().Keys
        Dim env_path_names = System.Environment.GetEnvironmentVariables().Values
        Dim path_name As String = "Error"
        Dim file_name As String = "Error"
        Dim l_n As Integer
        l_n = 1
        Dim cutpoint As Integer = 0
        Dim accessing_function As String
        Dim source_module As String
        Dim message_a As String


        'check for first character is % sign
        If Mid(env_var, 1, 1) = "%" Then
            cutpoint = 0
            l_n = 1
            Do While l_n < Len(env_var) + 1
                If Mid(env_var, l_n, 1) = "%" Then cutpoint += 1
                l_n += 1
            Loop
            'check if there are 2 % signs or error
            If cutpoint = 2 Then
                ' The scan restarts at position 2 to skip the opening % and stops at the closing
                ' one, leaving its position in cutpoint.
                l_n = 2
                Do While l_n < Len(env_var) + 1
                    If Mid(env_var, l_n, 1) = "%" Then
                        cutpoint = l_n
                        Exit Do
                    End If
                    l_n += 1
                Loop
            Else

                ' Reached for any count other than 2, including three or more. The error is only
                ' logged, and execution continues to the extraction below.
                accessing_function = "SubName=" & "check_for_dos_pathtype"
                source_module = "hyberfile mod9"
                message_a = "Only 1 % sign in path"
                write_error(accessing_function, source_module, message_a, Err.Description)

            End If

            ' Example: for "%homedrive%\hiberfil.sys" the closing % is at position 11. That gives
            ' path_name "homedrive" (9 characters from position 2) and file_name "\hiberfil.sys"
            ' (from position 12).
            path_name = Mid(env_var, 2, cutpoint - 2)
            file_name = Mid(env_var, cutpoint + 1)
        Else
            ' Without a leading %, the text before the first backslash is taken as the name to
            ' look up. "C:\hiberfil.sys" gives "C:" and "\hiberfil.sys". With no backslash, l_n
            ' ends at Len+1, so path_name is the whole string and file_name is empty.
            l_n = 1
            Do While l_n < Len(env_var) + 1
                If Mid(env_var, l_n, 1) = "\" Then Exit Do
                l_n += 1
            Loop
            path_name = Mid(env_var, 1, l_n - 1)
            file_name = Mid(env_var, l_n)
        End If


        ' Names are compared in upper case, so "homedrive" matches HOMEDRIVE. There is no Exit, so
        ' every key is visited. If none match, hiberfil is left as it was.
        l_n = 0
        Do While l_n <= env_vars.Count - 1
            If UCase(env_vars(l_n).ToString) = UCase(path_name) Then
                env_var = env_path_names(l_n).ToString
                hiberfil = env_var & file_name
            End If
            l_n += 1
        Loop
        ' Returns the same string written back through ByRef: either the expanded path or the
        ' untouched input.
        check_for_dos_pathtype = hiberfil
    End Function

    ''' <summary>
    ''' Every Panel in the left start panel whose Tag is 2 goes back to Tag 0 with the normal back
    ''' colour and image. Other panels and non-panel controls are not touched.
    ''' </summary>
    Private Sub reset_main_panel_buttons()

        For Each ctrl As Control In Form1.Panel_Start_left.Controls
            If TypeOf ctrl Is Panel Then
                If ctrl.Tag = 2 Then
                    With ctrl
                        .Tag = 0
                        .BackColor = acdb_graphics_backcolor_normal
                        .BackgroundImage = acdb_graphic_bmp_normal
                    End With
                End If
            End If
        Next

    End Sub

    ' right panel - delete hibernation file
    Public Sub build_hibernation_page()
        ' pos is the running top edge. Each control is placed at pos, and pos then moves down by
        ' that control's height plus an 8 pixel gap.
        Dim pos As Double = 8
        Dim btn As New Button

        reset_main_panel_buttons()

        clear_panel_right()

        ' Must run before the If below: it sets haltprogress and expands hiberfil, which
        ' GetFileInfo then relies on.
        check_hyberfil_size()

        tbdetails = New TextBox

        ' display file size to be deleted
        If haltprogress = True Then
            With btn
                .Top = pos
                .Left = 8
                .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                .Height = acdb_settings_buttons_height
                .Text = "Enable Hibernation"
                .Font = acdb_font
                .ForeColor = acdb_graphics_forecolor_normal
                .BackColor = acdb_graphics_backcolor_hover
                .Cursor = Cursors.Hand

            End With
            AddHandler btn.Click, AddressOf btn_enableFile_click
            Form1.Panel_Start_Right.Controls.Add(btn)
            pos = pos + btn.Height + 8
            With tbdetails
                .Multiline = True
                .WordWrap = False
                .Top = pos
                .Left = 8
                .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                ' The box fills the rest of the panel below pos, leaving an 8 pixel bottom margin.
                .Height = Form1.Panel_Start_Right.ClientRectangle.Height - .Top - 8
                .ReadOnly = True
                .Text = "Unable to locate Windows Hibernation File." & vbNewLine & vbNewLine & "Hybernation may not be in use on this device."
                .Font = acdb_font
                .ScrollBars = ScrollBars.Both
            End With
            Form1.Panel_Start_Right.Controls.Add(tbdetails)
        Else

            Dim file_size As Double
            Dim file_size_string As String = " Bytes"
            Dim label1 As New Label
            Try
                ' The size is divided by 1024 up to four times while it stays above 1024. Example:
                ' 6,442,450,944 bytes becomes 6,291,456 KB, then 6144 MB, then 6 GB, shown as
                ' "6.00 GB".
                Dim file_info = My.Computer.FileSystem.GetFileInfo(hiberfil)
                file_size = file_info.Length
                If file_size > 1024.0 Then
                    file_size /= 1024.0
                    file_size_string = " KB"
                End If
                If file_size > 1024.0 Then
                    file_size /= 1024.0
                    file_size_string = " MB"
                End If
                If file_size > 1024.0 Then
                    file_size /= 1024.0
                    file_size_string = " GB"
                End If
                If file_size > 1024.0 Then
                    file_size /= 1024.0
                    file_size_string = " TB"
                End If
            Catch ex As Exception
                ' If the file cannot be read, the size becomes 0 and the unit text is replaced by
                ' a message, which is still appended to the formatted number.
                file_size = 0.0
                file_size_string = "Information Unavailable"
            End Try
            With label1
                .AutoEllipsis = True
                .AutoSize = False
                .Top = pos
                .Left = 8
                .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                .Height = acdb_font.Height
                .Text = "Hibernation File Size " & Format(file_size, "#.00") & file_size_string
                .Font = acdb_font

            End With
            Form1.Panel_Start_Right.Controls.Add(label1)
            pos = pos + label1.Height + 8


            ' delete hibernation file button
            With btn
                .Top = pos
                .Left = 8
                .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                .Height = acdb_settings_buttons_height
                .Text = "Delete Hibernation File"
                .Font = acdb_font
                .ForeColor = acdb_graphics_forecolor_normal
                .BackColor = acdb_graphics_backcolor_hover
                .Cursor = Cursors.Hand

            End With
            AddHandler btn.Click, AddressOf btn_deleteFile_click
            Form1.Panel_Start_Right.Controls.Add(btn)
            pos = pos + btn.Height + 8

            ' details textbox
            With tbdetails
                .Multiline = True
                .WordWrap = False
                .Top = pos
                .Left = 8
                .Width = Form1.Panel_Start_Right.ClientRectangle.Width - .Left * 2
                .Height = Form1.Panel_Start_Right.ClientRectangle.Height - .Top - 8
                .ReadOnly = True
                .Font = acdb_font
                .Text = ""
                .ScrollBars = ScrollBars.Both
            End With
            Form1.Panel_Start_Right.Controls.Add(tbdetails)


        End If

    End Sub

    ' check if file exists 
    Private Sub check_hyberfil_size()

        check_for_dos_pathtype(hiberfil)

        If My.Computer.FileSystem.FileExists(hiberfil) Then
            haltprogress = False
        Else
            haltprogress = True

        End If
    End Sub

    Private Sub btn_deleteFile_click(sender As Object, e As EventArgs)

        Dim sw As New Stopwatch
        Dim text_message As Object
        Dim shell_script As New ProcessStartInfo

        ' The form stays disabled until the_end, so its controls take no input while the handler
        ' runs. The Refresh calls repaint the log because Sleep blocks the UI thread.
        Form1.Enabled = False

        Try
            tbdetails.Text = "Attempting to delete file"
            tbdetails.Refresh()
            System.Threading.Thread.Sleep(1000)
            ' A first, plain delete attempt. If it fails, only a note is added, and the registry
            ' path below is tried.
            My.Computer.FileSystem.DeleteFile(hiberfil)
        Catch ex As Exception
            ' Each new message is put in front of the existing text, so the newest line is always
            ' at the top.
            tbdetails.Text = "Unable to delete file if hibernation is active" & vbNewLine & tbdetails.Text
            tbdetails.Refresh()

        End Try

        System.Threading.Thread.Sleep(500)

        Try

            ' With Nothing as the default, a missing Power key or HibernateEnabled value both come
            ' back as Nothing, and the handler jumps to the_end.
            text_message = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Power", "HibernateEnabled", Nothing)

            If text_message = Nothing Then
                tbdetails.Text = "Unable to access location keys" & vbNewLine & tbdetails.Text
                tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
                tbdetails.Refresh()

                GoTo the_end
            End If
        Catch ex As Exception
            tbdetails.Text = "Unable to access location keys " & ex.Message & vbNewLine & tbdetails.Text
            tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
            tbdetails.Refresh()

            GoTo the_end
        End Try

        ' Hibernation is switched off and the file deleted again only when the value is 1. Any
        ' other value goes straight to the_end.
        If text_message = 1 Then
            ' attempt to stop hibernation
            tbdetails.Text = "Attempting to stop hibernation" & vbNewLine & tbdetails.Text
            tbdetails.Refresh()

            Try
                ' Writing under HKEY_LOCAL_MACHINE needs administrator rights. A failure leads to
                ' the prompt offering the elevated powercfg script.
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Power", "HibernateEnabled", 0)
                tbdetails.Text = "Hibernation stopped" & vbNewLine & tbdetails.Text
                tbdetails.Refresh()
                System.Threading.Thread.Sleep(500)

            Catch ex As Exception
                tbdetails.Text = "Unable to stop hibernation " & ex.Message & vbNewLine & tbdetails.Text
                tbdetails.Refresh()
                System.Threading.Thread.Sleep(500)

                text_message = MsgBox("Administrator rights required" & vbNewLine & "Attempt to stop hibernation with script", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Nothing)
                If text_message = MsgBoxResult.No Then
                    tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
                    tbdetails.Refresh()

                    GoTo the_end

                End If
                shell_script.WindowStyle = ProcessWindowStyle.Hidden
                shell_script.FileName = "cmd.exe"
                shell_script.Arguments = "/c powercfg /hibernate off"
                ' The "runas" verb asks Windows to elevate cmd.exe, which runs powercfg hidden.
                ' Declining the elevation prompt makes Process.Start throw, and that lands in the
                ' Catch.
                shell_script.Verb = "runas"
                Try
                    ' The Using block only disposes the Process object and does not wait for
                    ' powercfg to exit. The one-second Sleep after the Try is the only delay
                    ' before the retry.
                    Using started As Process = Process.Start(shell_script)
                    End Using
                Catch
                    tbdetails.Text = "Failed to run script" & vbNewLine & tbdetails.Text
                    tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
                    tbdetails.Refresh()

                    GoTo the_end
                End Try
            End Try
            System.Threading.Thread.Sleep(1000)


            Try
                tbdetails.Text = "Attempting to delete file" & vbNewLine & tbdetails.Text
                tbdetails.Refresh()

                ' Any exception is ignored here. Success is judged afterwards by checking whether
                ' the file still exists.
                My.Computer.FileSystem.DeleteFile(hiberfil)
            Catch ex As Exception

            End Try


            System.Threading.Thread.Sleep(1000)
            ' check that file has been deleted

            If My.Computer.FileSystem.FileExists(hiberfil) Then
                tbdetails.Text = "Unable to delete hibernation file" & vbNewLine & tbdetails.Text
                tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
                tbdetails.Refresh()

            Else
                tbdetails.Text = "Deleted hibernation file" & vbNewLine & tbdetails.Text
                tbdetails.Refresh()

            End If

            System.Threading.Thread.Sleep(1000)

            ' check if want to load back hibernation

            text_message = MsgBox("Do you want to re-enable hibernation" & vbNewLine & "Restarting hibernation will recreate the file.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Nothing)
            ' Turning hibernation back on is optional and uses the same sequence: registry write
            ' first, then the elevated script on failure.
            If text_message = MsgBoxResult.Yes Then

                tbdetails.Text = "Attempting to re-start hibernation" & vbNewLine & tbdetails.Text
                tbdetails.Refresh()

                Try
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Power", "HibernateEnabled", 1)
                    tbdetails.Text = "Hibernation re-started" & vbNewLine & tbdetails.Text
                    tbdetails.Refresh()
                Catch ex As Exception
                    tbdetails.Text = "Unable to re-start hibernation " & ex.Message & vbNewLine & tbdetails.Text
                    tbdetails.Refresh()
                    System.Threading.Thread.Sleep(500)

                    text_message = MsgBox("Administrator rights required" & vbNewLine & "Attempt to re-start hibernation with script", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Nothing)
                    If text_message = MsgBoxResult.No Then
                        tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
                        tbdetails.Refresh()

                        GoTo the_end

                    End If
                    shell_script.WindowStyle = ProcessWindowStyle.Hidden
                    shell_script.FileName = "cmd.exe"
                    shell_script.Arguments = "/c powercfg /hibernate on"
                    shell_script.Verb = "runas"
                    Try
                        Process.Start(shell_script)
                    Catch
                        tbdetails.Text = "Failed to run script" & vbNewLine & tbdetails.Text
                        tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
                        tbdetails.Refresh()

                        GoTo the_end
                    End Try
                    Try

                        ' The value is read back right after the script starts. Only a value of 1
                        ' adds the confirmation line, and anything else adds nothing.
                        Dim check_reg = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Power", "HibernateEnabled", Nothing)

                        If check_reg = 1 Then
                            tbdetails.Text = "Hibernation restarted" & vbNewLine & tbdetails.Text
                            tbdetails.Refresh()
                        End If
                    Catch ex2 As Exception

                    End Try

                End Try

            End If

        End If
' Every early exit jumps here. After the pause, the page is rebuilt with a new tbdetails, so the
' progress log is cleared before the form is enabled again.
the_end:

        System.Threading.Thread.Sleep(1000)
        build_hibernation_page()
        Form1.Enabled = True
    End Sub

    ''' <summary>
    ''' Takes no parameters and does not disable the form. It overwrites the notice text instead of
    ''' adding to it, then follows the same order as the re-enable branch of the delete handler:
    ''' registry write, then the elevated "powercfg /hibernate on" on refusal.
    ''' </summary>
    Private Sub btn_enableFile_click()

        Dim text_message As Object
        Dim shell_script As New ProcessStartInfo

        tbdetails.Text = "Attempting to re-start hibernation" & vbNewLine
        tbdetails.Refresh()
        Try
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Power", "HibernateEnabled", 1)
            tbdetails.Text = "Hibernation re-started" & vbNewLine & tbdetails.Text
            tbdetails.Refresh()
        Catch ex As Exception
            tbdetails.Text = "Unable to re-start hibernation " & ex.Message & vbNewLine & tbdetails.Text
            tbdetails.Refresh()
            System.Threading.Thread.Sleep(500)

            text_message = MsgBox("Administrator rights required" & vbNewLine & "Attempt to re-start hibernation with script", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Nothing)
            If text_message = MsgBoxResult.No Then
                tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
                tbdetails.Refresh()

                GoTo the_end

            End If
            shell_script.WindowStyle = ProcessWindowStyle.Hidden
            shell_script.FileName = "cmd.exe"
            shell_script.Arguments = "/c powercfg /hibernate on"
            shell_script.Verb = "runas"
            Try
                Process.Start(shell_script)
            Catch
                tbdetails.Text = "Failed to run script" & vbNewLine & tbdetails.Text
                tbdetails.Text = "Exiting ..." & vbNewLine & tbdetails.Text
                tbdetails.Refresh()

                GoTo the_end
            End Try


            Try

                ' text_message is reused to hold the registry value read back after the script
                ' starts.
                text_message = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Power", "HibernateEnabled", Nothing)

                If text_message = 1 Then
                    tbdetails.Text = "Hibernation restarted" & vbNewLine & tbdetails.Text
                    tbdetails.Refresh()
                End If
            Catch ex2 As Exception

            End Try

        End Try

' Rebuilding re-checks for the file. If it has not been created yet, the page shows the enable
' button again.
the_end:

        System.Threading.Thread.Sleep(1000)

        build_hibernation_page()
    End Sub

End Module
