Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The rest of start-up, once Form1_Load has run: the update check while the splash is up,
    ''' the start page, then the waiting messages.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        check_for_update()
        build_option_buttons()
        build_currently_selected()
        SplashScreen1.Close()
        BGW_show_msg(1000)
    End Sub

    ''' <summary>
    ''' Opens a key given with its hive name first, as C-RegPath holds it, or gives Nothing.
    ''' </summary>
    Private Function open_registry_key(ByVal regpath As String, ByVal writable As Boolean) As Microsoft.Win32.RegistryKey
        Dim hive As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser
        Select Case UCase(Mid(regpath, 1, InStr(regpath & "\", "\") - 1))
            Case "HKEY_LOCAL_MACHINE" : hive = My.Computer.Registry.LocalMachine
            Case "HKEY_CLASSES_ROOT" : hive = My.Computer.Registry.ClassesRoot
            Case "HKEY_USERS" : hive = My.Computer.Registry.Users
        End Select
        Try
            Return hive.OpenSubKey(Mid(regpath, InStr(regpath & "\", "\") + 1), writable)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub analyse() ' filled by issue 4
    End Sub

    Public Sub build_results_page() ' filled by issue 4
    End Sub

    Private Sub get_registry_data() ' filled by issue 4
    End Sub

    ''' <summary>
    ''' Reads the database's definitions, each a block from one "AppName=" line to the next.
    ''' </summary>
    Private Function read_definitions() As List(Of List(Of String))
        Dim blocks As New List(Of List(Of String))
        Dim x As Integer = FreeFile()
        Dim line As String
        FileOpen(x, acdb_database, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Do Until EOF(x)
            line = LineInput(x)
            If Mid(line, 1, 8) = "AppName=" Then blocks.Add(New List(Of String))
            If blocks.Count > 0 And line <> "" Then blocks(blocks.Count - 1).Add(line)
        Loop
        FileClose(x)
        Return blocks
    End Function

    ''' <summary>
    ''' Decodes a definition into LB_decryptor and gives the folder or registry key that shows its
    ''' program is installed, or "" when it is not. A script definition needs neither.
    ''' </summary>
    Private Function CFP_find_location(ByVal block As List(Of String)) As String
        Dim i As Integer
        Dim regpath As String = ""
        LB_decryptor.Items.Clear()
        LB_decryptor.Items.AddRange(block.ToArray())
        run_decrytor(acdb_key)
        For i = 0 To LB_decryptor.Items.Count - 1
            If UCase(LB_decryptor.Items(i)) = "RUNSCRIPT=Y" Then Return "|"
            If UCase(Mid(LB_decryptor.Items(i), 1, 10)) = "C-REGPATH=" Then regpath = Mid(LB_decryptor.Items(i), 11)
        Next
        If regpath <> "" Then
            If open_registry_key(regpath, False) Is Nothing Then Return ""
            Return regpath
        End If
        get_filepath()
        If my_pathname = "Error" Or my_pathname = "" Then Return ""
        get_absolute_folder()
        If FR_possible_folders.Count > 1 Then Return FR_possible_folders(1)
        Return ""
    End Function

    ''' <summary>
    ''' Check For Programs. On the UI thread (CHECK NOW, first start) it rebuilds the menu from the
    ''' areas found. On BackgroundWorker1 (BGW_Running) it changes nothing on screen: areas the menu
    ''' does not hold yet go to BGW.tmp and menuitems_new.dat for the next start.
    ''' </summary>
    Public Sub CFP_detect_installed_programs()
        CFP_myApps.Clear()
        CFP_myAppsPath.Clear()
        CFP_lastitem = -1
        CFP_listComplete = False
        CFP_search()
    End Sub

    ''' <summary>
    ''' Goes on from the definition after the one saved as "Last Item Number" in BGWdatafile.dat.
    ''' </summary>
    Public Sub CFP_resumeSearch()
        Dim x As Integer
        Dim i As Integer
        Dim line As String
        If Not My.Computer.FileSystem.FileExists(BGW_savedatafile) Then
            CFP_detect_installed_programs()
            Exit Sub
        End If
        BackgroundWorker1.ReportProgress(-3)
        CFP_myApps.Clear()
        CFP_myAppsPath.Clear()
        x = FreeFile()
        FileOpen(x, BGW_savedatafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Do Until EOF(x)
            line = LineInput(x)
            i += 1
            If i = 5 Then CFP_lastitem = Val(Mid(line, InStr(line, "=") + 1))
            If i > 6 And InStr(line, "|") > 1 Then
                CFP_myApps.Add(Mid(line, 1, InStr(line, "|") - 1))
                CFP_myAppsPath.Add(Mid(line, InStr(line, "|")))
            End If
        Loop
        FileClose(x)
        CFP_search()
    End Sub

    Private Sub CFP_search()
        Dim i As Integer
        Dim x As Integer
        Dim location As String
        Dim blocks = read_definitions()
        If BGW_Running Then BackgroundWorker1.ReportProgress(-2)
        For i = CFP_lastitem + 1 To blocks.Count - 1
            If BGW_Running Then
                ' The state stays as it is for RunWorkerCompleted to save.
                If BGW_cancelRun Then Exit Sub
                BackgroundWorker1.ReportProgress(i * 100 / blocks.Count)
            Else
                Me.Text = Application.ProductName & " Checking For Programs " & CStr(CInt(i * 100 / blocks.Count)) & " % "
            End If
            location = CFP_find_location(blocks(i))
            If location <> "" And Not CFP_myApps.Contains(Mid(blocks(i)(0), 9)) Then
                CFP_myApps.Add(Mid(blocks(i)(0), 9))
                CFP_myAppsPath.Add("|" & location)
            End If
            CFP_lastitem = i
        Next
        CFP_listComplete = True
        If BGW_Running Then
            BackgroundWorker1.ReportProgress(-1)
            For i = 0 To CFP_myApps.Count - 1
                If Not CLB_MenuItems.Items.Contains(CFP_myApps(i)) Then
                    x = FreeFile()
                    FileOpen(x, BGW_tempfile, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                    PrintLine(x, "6>Found New Menu Item " & CFP_myApps(i))
                    FileClose(x)
                    x = FreeFile()
                    FileOpen(x, acdb_menuitems_new, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                    PrintLine(x, "0=" & CFP_myApps(i) & CFP_myAppsPath(i))
                    FileClose(x)
                End If
            Next
        Else
            For i = 0 To CFP_myApps.Count - 1
                CLB_MenuItems.Items.Add(CFP_myApps(i), True)
                CLB_FileLocation.Items.Add(CFP_myAppsPath(i))
            Next
            CLB_MenuItems.Items.Add("USER OWN ITEMS>", True)
            CLB_FileLocation.Items.Add("|")
            Me.Text = Application.ProductName
        End If
    End Sub
End Class
