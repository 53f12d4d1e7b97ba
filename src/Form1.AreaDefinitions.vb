' Turns list-box entries into cleaning work by parsing them, setting shared fields such as
' my_pathname, my_filename and counter_seleceted_for_clean, and then calling the path helpers with
' get_files or get_registry_data. User-defined entries are handled directly in userownitems, while
' other areas go through the descriptor lines held in LB_decryptor. run_decryptor rewrites those
' lines in place, and clean_analyse_selector then reads them to choose a script, file or registry
' run. get_absolute_folder expands wildcard folder segments into FR_possible_folders for the file
' run, and build_script appends script lines to the shared script file.
Imports System.IO
Imports Microsoft.Win32

Partial Public Class Form1

    Private Sub userownitems()

        Dim tempstring As String
        Dim folderpath As String
        Dim filename As String
        Dim i As Integer

        ' Entries look like "data>file>C:\Temp>*.log>", which gives folderpath "C:\Temp" and
        ' filename "*.log", so each field, the last one included, must end with ">".
        For i = 0 To CLB_userown.Items.Count - 1
            tempstring = CLB_userown.Items(i)

            ' The prefix test is case-insensitive because both sides are upper-cased.
            If UCase(Mid(tempstring, 1, Len("data>file>"))) = UCase("data>file>") Then
                tempstring = Mid(tempstring, Len("data>file>") + 1)
                folderpath = Mid(tempstring, 1, InStr(tempstring, ">", CompareMethod.Text) - 1)
                tempstring = Mid(tempstring, InStr(tempstring, ">", CompareMethod.Text) + 1)
                filename = Mid(tempstring, 1, InStr(tempstring, ">", CompareMethod.Text) - 1)
                tempstring = Mid(tempstring, InStr(tempstring, ">", CompareMethod.Text) + 1)

                Dim Checked_Unsel_Areas As String = Nothing
                ' The setting is read again for each entry. A missing value gives "0", so only an
                ' exact "Checked" turns the mode on.
                Checked_Unsel_Areas = My.Computer.Registry.GetValue(acdb_registry_path, "Check Unselected Areas", "0")
                ' Without the setting, only checked entries are run; with it, every entry is run
                ' and the check state only decides counter_seleceted_for_clean.
                If Not (Checked_Unsel_Areas = "Checked") = True Then
                    If CLB_userown.GetItemChecked(i) = True Then
                        my_search_sub_folders = False
                        counter_seleceted_for_clean = True
                        my_pathname = folderpath
                        my_filename = filename

                        ' The path is normalised through these helpers before get_files reads
                        ' my_pathname and my_filename.
                        Call check_for_dos_pathtype()

                        Call check_for_pathseperator()
                        Call check_path_for_doublepathseperators()
                        Call get_files()
                    End If
                Else
                    If CLB_userown.GetItemChecked(i) = True Then
                        my_search_sub_folders = False
                        counter_seleceted_for_clean = True
                        my_pathname = folderpath
                        my_filename = filename
                    Else
                        my_search_sub_folders = False
                        counter_seleceted_for_clean = False
                        my_pathname = folderpath
                        my_filename = filename
                    End If

                    Call check_for_dos_pathtype()

                    Call check_for_pathseperator()
                    Call check_path_for_doublepathseperators()
                    Call get_files()
                End If

            ElseIf UCase(Mid(tempstring, 1, Len("data>registry>"))) = UCase("data>registry>") Then
                tempstring = Mid(tempstring, Len("data>registry>") + 1)
                folderpath = Mid(tempstring, 1, InStr(tempstring, ">", CompareMethod.Text) - 1)
                tempstring = Mid(tempstring, InStr(tempstring, ">", CompareMethod.Text) + 1)

                filename = Mid(tempstring, 1, InStr(tempstring, ">", CompareMethod.Text) - 1)
                tempstring = Mid(tempstring, InStr(tempstring, ">", CompareMethod.Text) + 1)

                ' The list is rebuilt with only this entry's four descriptor lines before
                ' get_registry_data is called.
                LB_decryptor.Items.Clear()

                LB_decryptor.Items.Add("Appname=USER OWN FILES")
                LB_decryptor.Items.Add("C-RegPath=" & folderpath)
                LB_decryptor.Items.Add("C_RegKey=" & filename)
                LB_decryptor.Items.Add("C-AllRegKey=N")

                Dim Checked_Unsel_Areas As String = Nothing
                Checked_Unsel_Areas = My.Computer.Registry.GetValue(acdb_registry_path, "Check Unselected Areas", "0")
                If Not (Checked_Unsel_Areas = "Checked") = True Then
                    If CLB_userown.GetItemChecked(i) = True Then
                        counter_seleceted_for_clean = True

                        Call get_registry_data()
                    End If
                Else
                    If CLB_userown.GetItemChecked(i) = True Then
                        counter_seleceted_for_clean = True
                    Else
                        counter_seleceted_for_clean = False
                    End If

                    Call get_registry_data()
                End If
            End If
        Next

    End Sub

    Private Sub run_decryptor(ByVal key As String)

        ' The flag is set before the loop, so it stays True unless an exception is caught below.
        DecryptorRunOK = True

        With LB_decryptor
            Dim i As Integer
            Dim j As Double
            Dim pos As Double

            Dim tempstring As String = Nothing
            Dim outstring As String

            Dim byte_temp As Double

            Try
                For i = 0 To .Items.Count - 1
                    pos = 0
                    tempstring = .Items(i)
                    ' Lines starting with exactly "AppName=" keep their text; the match is
                    ' case-sensitive.
                    If Mid(tempstring, 1, 8) = "AppName=" Then GoTo skip
                    ' Only text up to the first "#" is kept, and the loop bound stops before that
                    ' "#". With no "#", pos is 0, Mid returns "" and the item becomes empty.
                    pos = InStr(1, tempstring, "#", CompareMethod.Text)
                    tempstring = Mid(tempstring, 1, pos)

                    outstring = ""
                    For j = 1 To Len(tempstring) - 1
                        If Mid(tempstring, j, 1) = "[" Then


                            ' "[x]" copies x unchanged: j moves to x, appends it, moves to "]",
                            ' and Next moves past it. For "ab[x]c#", the output gets x while "["
                            ' and "]" are dropped.
                            If Mid(tempstring, j + 2, 1) = "]" Then
                                j = j + 1
                                outstring = outstring & Mid(tempstring, j, 1)
                                j = j + 1
                            Else
                                ' Every other character is shifted down by 50 plus the key length.
                                ' For example, code 120 with a 4-character key gives Chr(66).
                                byte_temp = Asc(Mid(tempstring, j, 1)) - 50 - Len(key)
                                outstring = outstring & Chr(byte_temp)
                            End If
                        Else
                            byte_temp = Asc(Mid(tempstring, j, 1)) - 50 - Len(key)
                            outstring = outstring & Chr(byte_temp)
                        End If

                    Next j
                    ' The item is replaced in place, so the selector below reads the transformed
                    ' lines.
                    .Items(i) = outstring

skip:
                Next i
            Catch ex As Exception
                ' A failure stops decoding of the remaining items, while items already decoded
                ' stay replaced. Callers can check DecryptorRunOK.
                DecryptorRunOK = False
                Call write_error("run_decryptor", .Items(0), "", Err.Description)
            End Try
        End With


    End Sub

    Private Sub clean_analyse_selector()

        Dim templine As String
        Dim i As Integer
        Dim j As Integer

        ' The lines are scanned in order, and the first deciding line ends the sub; "runscript=N"
        ' or other values let the scan continue.
        For i = 0 To LB_decryptor.Items.Count - 1
            templine = LB_decryptor.Items(i)

            ' The key is the text through the first "="; a line without "=" yields "" and matches
            ' nothing.
            If UCase(Mid(templine, 1, InStr(templine, "=", CompareMethod.Text))) = UCase("runscript=") Then
                If UCase(Mid(templine, InStr(templine, "=", CompareMethod.Text) + 1)) = "Y" Then
                    Call build_script()
                    Exit Sub
                End If
            ElseIf UCase(Mid(templine, 1, InStr(templine, "=", CompareMethod.Text))) = UCase("C-ForR=") Then
                If UCase(Mid(templine, InStr(templine, "=", CompareMethod.Text) + 1)) = "F" Then
                    Call get_filepath()

                    Call get_absolute_folder()

                    Call get_filename()
                    Call check_for_pathseperator()
                    Call check_path_for_doublepathseperators()

                    ' Slot 0 of FR_possible_folders is left empty by get_absolute_folder, hence
                    ' the Nothing check.
                    For j = 0 To FR_possible_folders.Count - 1
                        If Not FR_possible_folders(j) = Nothing Then
                            my_pathname = FR_possible_folders(j)
                            Call get_files()
                        End If
                    Next j

                    Exit Sub
                ElseIf UCase(Mid(templine, InStr(templine, "=", CompareMethod.Text) + 1)) = "R" Then
                    Call get_registry_data()
                    Exit Sub
                End If
            End If


        Next i
    End Sub


    Private Sub get_absolute_folder()
        'All folders wirth * in find path will be checked if they exist -  if so are saved in list of array

        Dim filename As String
        Dim folderpath As String
        Dim relfolder As String

        Dim startpos As Double
        Dim endpos As Double

        Dim i As Integer
        Dim j As Integer

        ' m_value holds the paths of the current pass and starts with the single input path.
        Dim m_value() As Object = New Object(0) {}
        Dim tempvalue() As Object = New Object(0) {}
        Dim tempstring As String

        Dim a_readonlycollection As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

        Dim checknext As Boolean

        tempstring = my_pathname

        m_value(0) = my_pathname
insertfolders:
        checknext = False
        ' tempvalue starts with one empty slot. New paths are appended after it, so slot 0 stays
        ' Nothing and the next pass skips it because it has no "*".
        tempvalue = New Object(0) {}
        For i = 0 To m_value.Count - 1
            If Not InStr(m_value(i), "*", CompareMethod.Text) = 0 Then

                Try
                    ' Only the segment holding the first "*" is expanded per pass; later wildcards
                    ' are handled in later passes.
                    startpos = InStr(m_value(i), "*", CompareMethod.Text)
                    endpos = startpos

                    Do While startpos > 1
                        'go back until next \ found
                        If Mid(m_value(i), startpos, 1) = "\" Then Exit Do
                        startpos = startpos - 1
                    Loop
                    ' For "C:\Data\*\Logs\", folderpath is "C:\Data\", the pattern is "*" and
                    ' relfolder is "\Logs\".
                    folderpath = Mid(m_value(i), 1, startpos)

                    ' endpos ends on the "\" after the wildcard segment (or past the end), and
                    ' relfolder keeps the rest of the path from that "\" on.
                    Do While endpos <= Len(m_value(i))
                        If Mid(m_value(i), endpos, 1) = "\" Then Exit Do
                        endpos = endpos + 1
                    Loop
                    relfolder = Mid(m_value(i), endpos)
                    filename = Mid(m_value(i), startpos + 1, endpos - startpos - 1)

                    ' Only direct subfolders matching the pattern are listed. Any exception, such
                    ' as a missing parent folder, is swallowed, and that path adds nothing.
                    a_readonlycollection = My.Computer.FileSystem.GetDirectories(folderpath, FileIO.SearchOption.SearchTopLevelOnly, filename)
                    For j = 0 To a_readonlycollection.Count - 1
                        my_pathname = a_readonlycollection(j)
                        Call check_for_pathseperator()
                        ' A match "C:\Data\x1" becomes "C:\Data\x1\" and then "C:\Data\x1\\Logs\"
                        ' before the double-separator check.
                        my_pathname = my_pathname & relfolder

                        Call check_path_for_doublepathseperators()
                        ReDim Preserve tempvalue(tempvalue.Count)
                        tempvalue(tempvalue.Count - 1) = my_pathname
                        checknext = True
                    Next j
                Catch
                End Try
            End If
        Next i

        ' The next pass works on exactly the paths produced in this one, and passes repeat until
        ' one expands nothing.
        If checknext = True Then
            ReDim m_value(0)
            For j = 0 To tempvalue.Count - 1
                ReDim Preserve m_value(j)
                m_value(j) = tempvalue(j)
            Next j
            GoTo insertfolders
        End If

        'all possible folders inserted now in array m_value
        ReDim FR_possible_folders(0)

        For i = 0 To m_value.Count - 1

            ' Only folders that exist are kept; the empty slot 0 fails this test.
            If My.Computer.FileSystem.DirectoryExists(m_value(i)) Then
                ReDim Preserve FR_possible_folders(FR_possible_folders.Count)
                FR_possible_folders(FR_possible_folders.Count - 1) = m_value(i)

            End If
        Next i

        ' When AC_form1_programpaths is True, the descriptor lines and found folders are appended
        ' to F1_paths.txt as a log.
        If AC_form1_programpaths = True Then
            Dim outfile = FreeFile()
            FileOpen(outfile, acappdatapath & "\F1_paths.txt", OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
            PrintLine(outfile, "Filename=")
            For i = 0 To LB_decryptor.Items.Count - 1
                PrintLine(outfile, LB_decryptor.Items(i))
            Next i
            PrintLine(outfile, "")
            PrintLine(outfile, "Return Path")
            For i = 0 To FR_possible_folders.Count - 1
                If Not FR_possible_folders(i) = Nothing Then
                    PrintLine(outfile, FR_possible_folders(i))
                End If
            Next i
            PrintLine(outfile, "")
            PrintLine(outfile, "-----------------------------------------")
            PrintLine(outfile, "")

            FileClose(outfile)

        End If

    End Sub

    Private Sub build_script()

        Dim i As Integer

        Dim script_array() As String = New String(0) {}
        Dim script_array_count As Integer = -1

        'Build headname of script

        Dim outfile As Integer

        Dim scriptline_name As String

        scriptline_name = LB_decryptor.Items(0).ToString
        Dim tempstring As String = ""
        ' ">" is swapped for "_" one character for one, so positions from InStr on the original
        ' string still fit tempstring. "Appname=A>B" gives "A_B".
        For i = 1 To Len(scriptline_name)
            If Mid(scriptline_name, i, 1) = ">" Then
                tempstring = tempstring & "_"
            Else
                tempstring = tempstring & Mid(scriptline_name, i, 1)
            End If
        Next i

        scriptline_name = Mid(tempstring, InStr(scriptline_name, "=", CompareMethod.Text) + 1)

        For i = 0 To LB_decryptor.Items.Count - 1
            Dim tempstring2 As String = LB_decryptor.Items(i)

            ' The values of "scriptline=" lines are collected in list order; if there are none,
            ' script_array_count stays -1 and only the header and a blank line are written.
            If UCase(Mid(tempstring2, 1, InStr(tempstring2, "=", CompareMethod.Text))) = UCase("scriptline=") Then
                script_array_count = script_array_count + 1
                ReDim Preserve script_array(script_array_count)
                script_array(script_array_count) = Mid(tempstring2, InStr(tempstring2, "=", CompareMethod.Text) + 1)
            End If
        Next i

        outfile = FreeFile()
        ' The file is opened in append mode, so each run adds a header, its lines and a blank
        ' separator after earlier scripts.
        FileOpen(outfile, acdb_scriptfile, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)

        PrintLine(outfile, "echo RUNNING SCRIPT FOR -- " & scriptline_name)

        For i = 0 To script_array_count
            PrintLine(outfile, script_array(i))
        Next

        PrintLine(outfile, "")

        FileClose(outfile)

    End Sub
End Class
