' Scans one folder, or that folder and every subfolder below it, for files that match my_filename.
' It then sorts each file it finds into a selected or a non-selected group and counts and logs it.
' Options come from "skip=" entries in LB_decryptor, the UI label and shared form fields. Folder
' and pattern pairs are remembered in checked_paths, so later calls skip work already done. The
' loops call Application.DoEvents and check skip_search and stop_search after it, so a scan can
' end early and leave the second phase undone.
Partial Public Class Form1

    Private Sub get_files()
        Dim my_continue, my_textlimit As String
        Dim my_names(0) As String
        my_textlimit = Label_Run_Current.Text
        Dim counter_dirs, counter_files, i, t As Double
        Dim my_files_array(0), my_path_excludes(0), my_excludes(0) As Object
        ' This resumes the running count shown in the label. For example, "Scanning C:\ Items
        ' Count: 42" gives counter_files = 42 and my_textlimit = "Scanning C:\". The extra +1
        ' skips the space that the label format writes after the colon.
        If InStr(my_textlimit, "Items Count:", CompareMethod.Text) <> 0 Then
            Try
                counter_files = Val(Mid(my_textlimit, InStr(my_textlimit, "Items Count:", CompareMethod.Text) + Len("Items Count:") + 1))
            Catch ex As Exception
                counter_files = 0
            End Try
            my_textlimit = Trim(Mid(my_textlimit, 1, InStr(my_textlimit, "Items Count:", CompareMethod.Text) - 1))
        End If
        ' An entry such as "SKIP=file|thumbs.db" adds "thumbs.db" to my_excludes, and
        ' "skip=PATH|..." adds to my_path_excludes. The match ignores case. Index 0 of both arrays
        ' stays empty, because the first value goes to index Count, which is 1.
        For i = 0 To LB_decryptor.Items.Count - 1
            If UCase(Mid(LB_decryptor.Items(i), 1, Len("skip="))) = UCase("skip=") Then
                If UCase(Mid(LB_decryptor.Items(i), Len("skip=") + 1, Len("FILE|"))) = UCase("FILE|") Then
                    t = my_excludes.Count
                    ReDim Preserve my_excludes(t)
                    my_excludes(t) = Mid(LB_decryptor.Items(i), InStr(UCase(LB_decryptor.Items(i)), UCase("FILE|"), CompareMethod.Text) + Len("FILE|"))
                End If
                If UCase(Mid(LB_decryptor.Items(i), Len("skip=") + 1, Len("PATH|"))) = UCase("PATH|") Then
                    t = my_path_excludes.Count
                    ReDim Preserve my_path_excludes(t)
                    my_path_excludes(t) = Mid(LB_decryptor.Items(i), InStr(UCase(LB_decryptor.Items(i)), UCase("PATH|"), CompareMethod.Text) + Len("PATH|"))
                End If
            End If
        Next
        ' The flag is cleared here, so only a skip raised during this call ends it.
        skip_search = False
        Try
            If my_search_sub_folders = True Then
                ' The returned paths have no trailing separator, so one is added below. Building
                ' Dir patterns as folder plus my_filename needs my_pathname to already end with
                ' "\".
                Dim list_dirs As Object = My.Computer.FileSystem.GetDirectories(my_pathname, FileIO.SearchOption.SearchAllSubDirectories)
                my_names(0) = my_pathname
                counter_dirs = 0
                For i = 0 To list_dirs.count - 1
                    counter_dirs += 1
                    ReDim Preserve my_names(counter_dirs)
                    my_names(counter_dirs) = list_dirs(i) & "\"
                    Application.DoEvents()
                    If skip_search = True Then Exit Sub
                    If stop_search = True Then Exit Sub
                Next
                ' counter_dirs is reused from here on as the last used index of my_files_array, so
                ' files from all folders go into one array starting at index 0.
                counter_dirs = -1
                For i = 0 To my_names.Count - 1
                    Dim sav_pathname As String = my_pathname
                    ' check_for_dos_pathtype works on the shared my_pathname. So each exclude is
                    ' loaded into it, compared with the saved scan root, and the root is put back
                    ' afterwards. If the root matches any exclude, the method returns before any
                    ' file is handled.
                    For t = 0 To my_path_excludes.Count - 1
                        my_pathname = my_path_excludes(t)
                        check_for_dos_pathtype()
                        If UCase(my_pathname) = UCase(sav_pathname) Then Exit Sub
                    Next
                    my_pathname = sav_pathname
                    ' checked_paths holds upper-cased folder+pattern keys from this and earlier
                    ' calls. A key seen before jumps past the folder, so no file is counted twice.
                    For t = 0 To checked_paths.Count - 1
                        If UCase(my_names(i) + my_filename) = UCase(checked_paths(t)) Then
                            GoTo exit_path1
                        End If
                    Next
                    ReDim Preserve checked_paths(checked_paths.Count)
                    checked_paths(checked_paths.Count - 1) = UCase(my_names(i) + my_filename)
                    ' Dir with vbNormal returns the first matching file name and leaves out hidden
                    ' and system entries. Each call to Dir() with no arguments returns the next
                    ' match, and it returns "" when none are left.
                    my_continue = Dir(my_names(i) + my_filename, vbNormal)
                    Do While my_continue <> ""
                        counter_dirs += 1
                        counter_files += 1
                        ReDim Preserve my_files_array(counter_dirs)
                        my_files_array(counter_dirs) = my_names(i) & my_continue
                        my_continue = Dir()
                        Label_Run_Current.Text = my_textlimit & " Items Count: " & counter_files
                        Label_Run_Current.Refresh()
                        Application.DoEvents()
                        If skip_search = True Then Exit Sub
                        If stop_search = True Then Exit Sub
                    Loop
exit_path1:
                Next
            ElseIf my_search_sub_folders = False Then
                ' This branch does the same exclude test, dedup and Dir listing as above, but only
                ' for the root folder.
                my_names(0) = my_pathname
                Dim sav_pathname As String = my_pathname
                For t = 0 To my_path_excludes.Count - 1
                    my_pathname = my_path_excludes(t)
                    check_for_dos_pathtype()
                    If UCase(my_pathname) = UCase(sav_pathname) Then Exit Sub
                Next
                my_pathname = sav_pathname
                For t = 0 To checked_paths.Count - 1
                    If UCase(my_names(0) + my_filename) = UCase(checked_paths(t)) Then
                        GoTo exit_path2
                    End If
                Next
                ReDim Preserve checked_paths(checked_paths.Count)
                checked_paths(checked_paths.Count - 1) = UCase(my_names(0) + my_filename)
                counter_dirs = -1
                my_continue = Dir(my_names(0) + my_filename, vbNormal)
                Do While my_continue <> ""
                    counter_dirs += 1
                    counter_files += 1
                    ReDim Preserve my_files_array(counter_dirs)
                    my_files_array(counter_dirs) = my_names(0) & my_continue
                    my_continue = Dir()
                    Label_Run_Current.Text = my_textlimit & " Items Count: " & counter_files
                    Label_Run_Current.Refresh()
                    Application.DoEvents()
                    If skip_search = True Then Exit Sub
                    If stop_search = True Then Exit Sub
                Loop
exit_path2:
            End If
        Catch ex As Exception
            ' The error is logged, and any files already collected still go through the
            ' classification below.
            write_error("SubName=get_files", LB_decryptor.Items(0), "SearchLevel=" & my_search_sub_folders & vbNewLine & "PathName=" & my_pathname & vbNewLine & "FileName=" & my_filename, Err.Description)
        End Try
        ' Each file has its own Try, so a failure on one file moves on to the next.
        For i = 0 To my_files_array.Count - 1
            Try
                Dim skip As Boolean = False
                If skip = False Then
                    ' A file whose name matches a FILE exclude, ignoring case, jumps to exit_t. It
                    ' is not counted and not logged in either group.
                    For t = 0 To my_excludes.Count - 1
                        If UCase(My.Computer.FileSystem.GetName(my_files_array(i))) = UCase(my_excludes(t)) Then
                            GoTo exit_t
                        End If
                    Next
                End If
                Dim sav_pathname As String = my_pathname
                Dim objfile As IO.FileInfo
                objfile = My.Computer.FileSystem.GetFileInfo(my_files_array(i))
                ' Both groups add to counters indexed by counter_selected_number. Each group
                ' appends the full path to its own list file, which is opened and closed again for
                ' every file.
                If counter_seleceted_for_clean = True Then
                    counter_files_selected_count(counter_selected_number) += 1
                    counter_files_selected_size(counter_selected_number) += objfile.Length
                    Dim int_sv_file As Integer = FreeFile()
                    FileOpen(int_sv_file, acdb_FilesSelected, OpenMode.Append, OpenAccess.Write)
                    PrintLine(int_sv_file, my_files_array(i))
                    FileClose(int_sv_file)
                    If CA_TrueIsClean = True Then
                        If CA_TrueIsClean = True Then
                            ' sav_pathname is reused here to hold the old label text. The new line
                            ' is put above it, so the label builds up a history with the newest
                            ' entry at the top.
                            sav_pathname = Label_Running_Update.Text
                            Label_Running_Update.Text = "Cleaning " & my_files_array(i) & vbNewLine & sav_pathname
                            Label_Running_Update.Refresh()
                            Application.DoEvents()
                            Try
                                ' The vault is used only when the version value is 2 and the
                                ' registry option reads "CHECKED", ignoring case. In every other
                                ' case the file is deleted outright. Errors in moving or deleting
                                ' are ignored.
                                If ac3_pro_version = 2 Then
                                    If UCase(My.Computer.Registry.GetValue(acdb_registry_path, "Deleted Items Will Be Moved To A Vault. Only Available In PRO Version ", "")) = "CHECKED" Then
                                        Try
                                            Dim my_name As String
                                            my_name = (My.Computer.FileSystem.GetName(my_files_array(i)))
                                            Dim int_sv_file1 As Integer = FreeFile()
                                            ' The target name uses the counter as a prefix. For
                                            ' example, my_vault_name 7 and "a.tmp" give
                                            ' my_vault\7.a.tmp, and an existing file there is
                                            ' overwritten.
                                            My.Computer.FileSystem.MoveFile(my_files_array(i), my_vault & "\" & my_vault_name & "." & my_name, True)
                                            ' The index line is written and the counter advanced
                                            ' only once the moved file is found at its new place.
                                            ' The line format is "counter > area < name > original
                                            ' path > vault path".
                                            If My.Computer.FileSystem.FileExists(my_vault & "\" & my_vault_name & "." & my_name) Then
                                                FileOpen(int_sv_file1, my_vault_datafile, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                                                PrintLine(int_sv_file1, my_vault_name & " > " & my_vault_areaname & " < " & my_name & " > " & my_files_array(i) & " > " & my_vault & "\" & my_vault_name & "." & my_name)
                                                FileClose(int_sv_file1)
                                                my_vault_name += 1
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        My.Computer.FileSystem.DeleteFile(my_files_array(i))
                                    End If
                                Else
                                    My.Computer.FileSystem.DeleteFile(my_files_array(i))
                                End If
                            Catch ex As Exception
                            End Try
                            If skip_search = True Then Exit Sub
                            If stop_search = True Then Exit Sub
                        End If
                    End If
                Else
                    ' Files that are not selected are only counted and logged, never moved or
                    ' deleted.
                    counter_files_NON_selected_count(counter_selected_number) += 1
                    counter_files_NON_selected_size(counter_selected_number) += objfile.Length
                    Dim int_sv_file As Integer = FreeFile()
                    FileOpen(int_sv_file, acdb_FilesNonSelected, OpenMode.Append, OpenAccess.Write)
                    PrintLine(int_sv_file, my_files_array(i))
                    FileClose(int_sv_file)
                End If
exit_t:
            Catch ex As Exception
            End Try
        Next
    End Sub
End Class
