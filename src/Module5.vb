Module Module5
    Public CFP_myApps As New List(Of String)
    Public CFP_myAppsPath As New List(Of String)
    Public CFP_lastitem As Integer
    Public CFP_listComplete As Boolean

    Public Sub CFP_build_detectPage() ' filled by issue 3
    End Sub

    ''' <summary>
    ''' Loads the lists that Form1_FormClosing saves: CLB_userown from ACDB.uos, and CLB_MenuItems
    ''' with CLB_FileLocation from menuitems.dat, then the header entry that the save skips.
    ''' </summary>
    Public Sub load_menu_lists()
        Dim x As Integer
        Dim i As Integer
        Dim line As String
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
