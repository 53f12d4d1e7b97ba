' Builds a search folder path and a file pattern from Key=Value entries in the LB_decryptor list,
' and leaves the results in the shared fields my_pathname, my_filename, find_random_folder and
' my_search_sub_folders. get_filepath takes a base folder either from a registry value
' (GetFromReg=Y) or from a named special folder (GetFromReg=N). It then appends FPath1, an
' optional "?" marker and FPath2. Between these steps it calls check_for_pathseperator and
' check_for_dos_pathtype, which add a trailing backslash and replace a leading %NAME% or NAME\
' with the value of a matching environment variable. get_filename reads FileName and IncSub on its
' own, check_path_for_doublepathseperators collapses repeated backslashes, and a failure shows as
' "Error" left in my_pathname or my_filename.
Partial Public Class Form1


    ''' <summary>
    ''' Keys are matched case-insensitively on the text up to and including the first "=", so
    ''' "fpath1=x" counts as FPath1. Only the first GetFromReg entry whose value is Y or N decides,
    ''' because the GoTo leaves the loop. If no entry has either value, the sub returns with
    ''' my_pathname still "Error".
    ''' </summary>
    Private Sub get_filepath()
        Dim my_string As String
        Dim my_count As Integer

        find_random_folder = False
        my_pathname = "Error"

        my_count = 0
        While my_count < LB_decryptor.Items.Count
            my_string = CStr(LB_decryptor.Items.Item(my_count))
            ' An entry without "=" makes InStr return 0, and Mid(...,1,0) then returns "", so such
            ' an entry never matches any key.
            If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("GetFromReg=") Then
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = "Y" Then GoTo get_filepath_reg
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = "N" Then GoTo regpath_not_used
            End If
            my_count = my_count + 1
        End While

        Exit Sub

        'Check for Reg=Y
get_filepath_reg:

        Dim my_regpath1 As String = "Error"
        Dim my_regkey1 As String = "Error"

        my_count = 0
        ' Every entry is scanned, so if GetRegPath or GetRegKey appears more than once the last
        ' one wins. Both values are uppercased before they are used.
        While my_count < LB_decryptor.Items.Count
            my_string = CStr(LB_decryptor.Items.Item(my_count))
            If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("GetRegPath=") Then my_regpath1 = UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1))
            If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("GetRegKey=") Then my_regkey1 = UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1))
            my_count = my_count + 1
        End While

        'Check for Error
        If my_regpath1 = "Error" Or my_regkey1 = "Error" Then Exit Sub

        ' The path must begin with the hive name. "Error" comes back when the key or the value
        ' name is missing.
        my_pathname = CStr(If(My.Computer.Registry.GetValue(my_regpath1, my_regkey1, "Error"), "Error"))

        If my_pathname = "Error" Then Exit Sub
        ' Skips the special-folder branch, so the registry value becomes the base path exactly as
        ' it was returned.
        GoTo get_filepath_continue

        'Reg=N
regpath_not_used:

        'Find FBuiltIn=
        my_pathname = ""

        ' Each FBuiltIn entry that names a known folder overwrites the path, so the last
        ' recognised one wins. An unrecognised value keeps the earlier result, and with no
        ' FBuiltIn entry at all the base stays empty.
        my_count = 0
        While my_count < LB_decryptor.Items.Count
            my_string = CStr(LB_decryptor.Items.Item(my_count))

            If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("FBuiltIn=") Then
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("Empty") Then my_pathname = ""
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("AllUsersApplicationData") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("CurrentUserApplicationData") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("Desktop") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.Desktop
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("MyDocuments") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("MyMusic") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.MyMusic
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("MyPictures") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.MyPictures
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("ProgramFiles") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("Programs") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.Programs
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = UCase("Temp") Then my_pathname = My.Computer.FileSystem.SpecialDirectories.Temp
            End If
            my_count = my_count + 1
        End While

        If my_pathname = "Error" Then Exit Sub

get_filepath_continue:

        ' When the base is empty, as with FBuiltIn=Empty, no backslash is added (see
        ' check_for_pathseperator), so the FPath1 text starts the path.
        check_for_pathseperator()

        my_count = 0
        While my_count < LB_decryptor.Items.Count
            my_string = CStr(LB_decryptor.Items.Item(my_count))
            ' Every FPath1 entry other than EMPTY is uppercased and appended in list order, so
            ' FPath1=a followed by FPath1=b adds "AB" to the base.
            If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("FPath1=") Then
                my_string = UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1))
                If UCase(my_string) = "EMPTY" Then
                Else
                    my_pathname = my_pathname + my_string
                End If
            End If
            my_count = my_count + 1
        End While

        ' Expansion runs only after FPath1 has been joined, so FPath1 can supply the prefix. For
        ' example, FBuiltIn=Empty with FPath1=%TEMP%\X gives the value of TEMP followed by "\X".
        check_for_dos_pathtype()
        check_for_pathseperator()

        'Check for ?
        If InStr(my_pathname, "?", vbTextCompare) Then
            find_random_folder = True
        Else
            my_count = 0
            While my_count < LB_decryptor.Items.Count
                my_string = CStr(LB_decryptor.Items.Item(my_count))
                If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("Random=") Then
                    If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = "Y" Then
                        find_random_folder = True
                        my_pathname = my_pathname & "?"
                    ElseIf UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = "N" Then
                        find_random_folder = False
                    End If
                End If
                my_count = my_count + 1
            End While
        End If

        ' Puts a backslash after an appended "?", so "C:\X\?" becomes "C:\X\?\" and FPath2 starts
        ' a new segment.
        check_for_pathseperator()

        my_count = 0
        While my_count < LB_decryptor.Items.Count
            my_string = CStr(LB_decryptor.Items.Item(my_count))
            If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("FPath2=") Then
                my_string = UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1))
                If UCase(my_string) = "EMPTY" Then
                Else
                    my_pathname = my_pathname + my_string
                End If
            End If
            my_count = my_count + 1
        End While

        'Check for ?
        If InStr(my_pathname, "?", vbTextCompare) Then
            find_random_folder = True
        End If

        check_for_dos_pathtype()
        check_for_pathseperator()

    End Sub

    ''' <summary>
    ''' Replaces a leading environment-variable name in my_pathname with that variable's value and
    ''' keeps the rest of the path. It accepts two forms, %NAME%rest and NAME\rest. If no variable
    ''' name matches, my_pathname is left unchanged.
    ''' </summary>
    Private Sub check_for_dos_pathtype()

        Dim my_dospath As String
        Dim my_systemname As String
        Dim my_systemvalue As String
        Dim my_count As Integer
        Dim my_count2 As Integer
        Dim my_keyslist As System.Collections.ICollection
        Dim my_valueslist As System.Collections.ICollection

        my_dospath = my_pathname
        ' Keys and values come from two separate calls and are paired by their position in the
        ' loop below.
        my_keyslist = System.Environment.GetEnvironmentVariables.Keys
        my_valueslist = System.Environment.GetEnvironmentVariables.Values
        my_systemname = "Error"
        my_systemvalue = "Error"
        my_count = 1
        my_count2 = 0

        'Check for % sign at first of name
        If Mid(my_dospath, 1, 1) = "%" Then
            'Check to see how many % signs
            my_count2 = 0
            my_count = 1
            While my_count < Len(my_dospath) + 1
                If Mid(my_dospath, my_count, 1) = "%" Then my_count2 = my_count2 + 1
                my_count = my_count + 1
            End While

            ' The path starts with "%", so a count below 2 means there is exactly one. That case
            ' is logged and the path is kept as it is.
            If my_count2 >= 2 Then
                'Find second % sign
                my_count = 2
                ' The search starts at 2 to skip the leading %, and my_count2 is reused to hold
                ' the position of the second %.
                While my_count < Len(my_dospath) + 1
                    If Mid(my_dospath, my_count, 1) = "%" Then
                        my_count2 = my_count
                        Exit While
                    End If
                    my_count = my_count + 1
                End While
            Else
                write_error("SubName=check_for_dos_pathtype", LB_decryptor.Items.Item(0), "Only 1 % sign in path", Err.Description)
                Exit Sub
            End If
            ' With two or more % signs, "%TEMP%\A\" has its second % at position 6, so the name is
            ' "TEMP" and the remainder is "\A\".
            my_systemname = Mid(my_dospath, 2, my_count2 - 2)
            my_systemvalue = Mid(my_dospath, my_count2 + 1)
        Else
            ' Without a leading %, the name is the text before the first backslash and the
            ' remainder keeps that backslash, so "TEMP\A\" gives "TEMP" and "\A\". If there is no
            ' backslash, the whole path becomes the name and the remainder is empty. "C:\X\" gives
            ' the name "C:", which changes nothing unless a variable with that name exists.
            my_count = 1
            While my_count < Len(my_dospath) + 1
                If Mid(my_dospath, my_count, 1) = "\" Then Exit While
                my_count = my_count + 1
            End While
            my_systemname = Mid(my_dospath, 1, my_count - 1)
            my_systemvalue = Mid(my_dospath, my_count)

        End If

        ' Names are compared case-insensitively. On a match the path becomes the variable's value
        ' followed directly by the remainder, with no separator added between them.
        For my_count = 0 To my_keyslist.Count - 1
            If UCase(my_keyslist(my_count).ToString) = UCase(my_systemname) Then
                my_dospath = my_valueslist(my_count).ToString
                my_pathname = my_dospath & my_systemvalue
            End If
        Next

    End Sub


    ''' <summary>
    ''' Appends a backslash unless the path already ends with one. For an empty path, Mid gets a
    ''' start of 0 and raises an exception, which the Catch discards, so an empty path stays empty
    ''' instead of becoming "\".
    ''' </summary>
    Private Sub check_for_pathseperator()

        Try
            If Mid(my_pathname, Len(my_pathname), 1) = "\" Then
            Else
                my_pathname = my_pathname & "\"
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads FileName into my_filename and IncSub into my_search_sub_folders, and the last entry of
    ''' each kind wins. Unlike the path parts, the filename keeps its case.
    ''' </summary>
    Private Sub get_filename()
        Dim my_string As String
        Dim my_count As Integer

        my_count = 0
        my_filename = "Error"
        my_search_sub_folders = False

        While my_count < LB_decryptor.Items.Count
            my_string = CStr(LB_decryptor.Items.Item(my_count))
            If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("FileName=") Then
                ' An empty FileName value leaves my_filename as it was before. The jump lands on
                ' the IncSub test, which cannot match this entry.
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = "" Then GoTo get_IncSub

                ' From here my_string holds only the value, so the IncSub test below cannot match
                ' a FileName entry.
                my_string = Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)
                If UCase(my_string) = "EMPTY" Then
                    my_filename = "Error"
                Else
                    'If 1st char is a period then add *
                    If Mid(my_string, 1, 1) = "." Then my_string = "*" & my_string
                    ' For example, FileName=.txt becomes "*.txt", while "report.txt" is kept as it
                    ' is.
                    my_filename = my_string
                End If
            End If

get_IncSub:
            If UCase(Mid(my_string, 1, InStr(my_string, "=", vbTextCompare))) = UCase("IncSub=") Then
                ' Only Y or N is acted on, compared case-insensitively. Any other value leaves the
                ' flag as earlier entries set it, which is False by default.
                If UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = "Y" Then
                    my_search_sub_folders = True
                ElseIf UCase(Mid(my_string, InStr(my_string, "=", vbTextCompare) + 1)) = "N" Then
                    my_search_sub_folders = False
                End If
            End If
            my_count = my_count + 1
        End While

    End Sub

    ''' <summary>
    ''' Collapses each run of backslashes in my_pathname to a single one by dropping every backslash
    ''' that is directly followed by another, so "C:\\\A\" becomes "C:\A\". The test also looks at
    ''' my_filename, but only my_pathname is rewritten.
    ''' </summary>
    Private Sub check_path_for_doublepathseperators()

        Dim my_newpath As String = ""
        Dim write_this_byte As Boolean
        Dim my_count As Integer
        Try
            If InStr(my_pathname & my_filename, "\\", vbTextCompare) Then

                'There is at least one path with double path seperators
                my_count = 1
                While my_count < Len(my_pathname) + 1
                    write_this_byte = True
                    If Mid(my_pathname, my_count, 1) = "\" Then
                        ' Checks that a next character exists before comparing it, so the last
                        ' character is never looked past.
                        If my_count + 1 < Len(my_pathname) + 1 Then
                            If Mid(my_pathname, my_count + 1, 1) = "\" Then
                                write_this_byte = False
                            End If
                        End If
                    End If
                    If write_this_byte = True Then my_newpath = my_newpath & Mid(my_pathname, my_count, 1)
                    my_count = my_count + 1
                End While
                my_pathname = my_newpath

            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
