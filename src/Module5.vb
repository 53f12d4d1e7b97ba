Module Module5
    ''' <summary>
    ''' The program's addresses have no scheme ("www.vendor.example/..."); downloads need one.
    ''' </summary>
    Public Function web_address(ByVal url As String) As String
        If InStr(url, "://") = 0 Then url = "http://" & url
        Return url
    End Function

    ''' <summary>
    ''' The folder of an address, where the files it names lie.
    ''' </summary>
    Public Function web_folder(ByVal url As String) As String
        url = web_address(url)
        Return Mid(url, 1, InStrRev(url, "/"))
    End Function

    Public CFP_myApps As New List(Of String)
    Public CFP_myAppsPath As New List(Of String)
    Public CFP_lastitem As Integer
    Public CFP_listComplete As Boolean

    ''' <summary>
    ''' Settings > Programs. main_panel_control_mousedown and RunWorkerCompleted route on the
    ''' entries' names.
    ''' </summary>
    Public Sub CFP_build_detectPage()
        Dim myintTop As Double = 8
        Dim entries As New List(Of String)
        Form1_Panel_Start_Right_Controls_Clear()
        If BGW_Running Or Form1.BackgroundWorker1.IsBusy Then
            entries.Add("CHECK ALREADY RUNNING>|A Background Check For Programs Is Running.>")
            entries.Add("STOP CHECK FOR PROGRAMS>|Stop The Background Check And Save How Far It Got.>")
        Else
            entries.Add("CHECK NOW>|Check The Database For Installed Programs Now.>")
            entries.Add("BACKGROUND CHECK>|Check For New Programs While You Go On Working.>")
            If My.Computer.FileSystem.FileExists(BGW_savedatafile) Then entries.Add("RESUME BACKGROUND CHECK>|Go On From Where The Last Background Check Stopped.>")
        End If
        For Each entry As String In entries
            add_main_panel_control(Form1.Panel_Start_Right, myintTop, 8, Form1.Panel_Start_Right.ClientRectangle.Width - 16, acdb_settings_buttons_height, Mid(entry, 1, InStr(entry, "|") - 1), Mid(entry, InStr(entry, "|") + 1), False, False, False, True)
            myintTop = myintTop + acdb_settings_buttons_height + 8
        Next
    End Sub

    ''' <summary>
    ''' Start-up: puts the shipped database into the data folder when missing, then loads the lists
    ''' that Form1_FormClosing saves: CLB_userown from ACDB.uos, and CLB_MenuItems with
    ''' CLB_FileLocation from menuitems.dat, the header entry that the save skips, and the areas a
    ''' background check found.
    ''' </summary>
    Public Sub load_menu_lists()
        Dim x As Integer
        Dim i As Integer
        Dim line As String
        If Not My.Computer.FileSystem.FileExists(acdb_database) Then My.Computer.FileSystem.CopyFile(Application.StartupPath & "\ACDB.cdb", acdb_database)
        If My.Computer.FileSystem.FileExists(acdb_userown) Then
            x = FreeFile()
            FileOpen(x, acdb_userown, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            ' The first five lines are the header. The last character of an entry is its state.
            Do Until EOF(x)
                line = LineInput(x)
                i += 1
                If i > 5 And line <> "" Then Form1.CLB_userown.Items.Add(Left(line, Len(line) - 1), Right(line, 1) = "1")
            Loop
            FileClose(x)
        End If
        If My.Computer.FileSystem.FileExists(acdb_menuitems) Then
            load_menu_file(acdb_menuitems)
            Form1.CLB_MenuItems.Items.Add("USER OWN ITEMS>", True)
            Form1.CLB_FileLocation.Items.Add("|")
            ' Areas a background check found are added unticked and shown as new.
            If My.Computer.FileSystem.FileExists(acdb_menuitems_new) Then
                x = Form1.CLB_MenuItems.Items.Count
                load_menu_file(acdb_menuitems_new)
                For i = x To Form1.CLB_MenuItems.Items.Count - 1
                    Form1.CLB_NewMenuItems.Items.Add(Form1.CLB_MenuItems.Items(i))
                Next
                My.Computer.FileSystem.DeleteFile(acdb_menuitems_new)
            End If
        Else
            ' First start: the menu is built as CHECK NOW builds it.
            Form1.CFP_detect_installed_programs()
        End If
    End Sub

    ''' <summary>
    ''' Reads "1=" or "0=", the menu text and its location from the first "|" on.
    ''' </summary>
    Private Sub load_menu_file(ByVal filename As String)
        Dim x As Integer = FreeFile()
        Dim line As String
        FileOpen(x, filename, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Do Until EOF(x)
            line = LineInput(x)
            If InStr(line, "|") > 3 Then
                Form1.CLB_MenuItems.Items.Add(Mid(line, 3, InStr(line, "|") - 3), Left(line, 1) = "1")
                Form1.CLB_FileLocation.Items.Add(Mid(line, InStr(line, "|")))
            End If
        Loop
        FileClose(x)
    End Sub
End Module
