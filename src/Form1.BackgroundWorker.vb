Imports System.IO

Partial Public Class Form1

    ''' <summary>
    ''' Opening the file for Output truncates it to zero length, so a temp file that cannot be
    ''' deleted holds no lines and counts as no new menu items.
    ''' </summary>
    Private Sub BGW_deleteTempFile()
        Try ' delete temp file
            My.Computer.FileSystem.DeleteFile(BGW_tempfile)
        Catch ex As Exception
            ' unable to delete tempfile this may or may not be a problem zero it!
            If My.Computer.FileSystem.FileExists(BGW_tempfile) Then
                Dim track_file_ptr10b As Integer
                track_file_ptr10b = FreeFile()
                FileOpen(track_file_ptr10b, BGW_tempfile, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
                FileClose(track_file_ptr10b)
            End If
        End Try
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' These flags are reset at the start of each run, so a rerun or cancel request only
        ' applies if it is set while this run is working.
        BGW_ReRun = False
        BGW_cancelRun = False
        BGW_Running = True
        If BGW_resumesearch Then
            CFP_resumeSearch()
        Else
            CFP_detect_installed_programs()
        End If

    End Sub

    ''' <summary>
    ''' Negative progress values are status codes: -1 saving, -2 checking, -3 loading. Any other
    ''' value is shown as a percentage.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Select Case e.ProgressPercentage
            Case -1
                Me.Text = Application.ProductName & " Saving Background Search Data. Please Wait."
            Case -2
                Me.Text = Application.ProductName & " Checking For Programs. Please Wait..."
            Case -3
                Me.Text = Application.ProductName & " Loading Background Search Data. Please Wait..."
            Case Else
                Me.Text = Application.ProductName & " Checking For Programs " & e.ProgressPercentage & " % "
        End Select
        Me.Refresh()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim track_file_ptr10 As Integer
        Dim tempreadnextline As String
        Dim known_listcount As Integer = 0
        Dim found_rec As Integer
        Dim infoback_color As Color
        Dim infocolor As Color
        infoback_color = System.Drawing.Color.Transparent
        infocolor = System.Drawing.Color.Blue

        If My.Computer.FileSystem.FileExists(BGW_tempfile) Then
            track_file_ptr10 = FreeFile()
            FileOpen(track_file_ptr10, BGW_tempfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Do Until EOF(track_file_ptr10) = True
                tempreadnextline = LineInput(track_file_ptr10)
                ' Compares the start of each line with the marker, case-insensitively. A line
                ' shorter than the marker never matches.
                If (UCase(Mid(tempreadnextline, 1, Len("6>Found New Menu Item")))) = UCase("6>Found New Menu Item") Then
                    known_listcount = known_listcount + 1
                End If
            Loop
            FileClose(track_file_ptr10)
            BGW_infomsg = known_listcount & " New Menu Item[s] Available On Next Run Of Program. "

            ' update the line at top of screen about information this will update each time the program is checking for programs this is to show how far along the check for programs is. 
            ' this will tell the user each time the program is checked for programs how many new  items have been added to the menu
            ' as this is just a message the best way to process this is to check the current label and just add a little bit to the end of it this way we can get
            ' an accumulative progress of what has happened during the background serach this also stops the messages 
            Dim txtactivemessagecounter As Integer = 0
            If InStr(Label_infoB.Text, "New Message", CompareMethod.Text) <> 0 Then
                Try
                    ' Reads the leading count. For example, "3 .New Messages." has its first "."
                    ' at position 3, so Mid takes "3 .N" and Val gives 3.
                    txtactivemessagecounter = CInt(Val(Mid(Label_infoB.Text, 1, InStr(Label_infoB.Text, ".", CompareMethod.Text) + 1)))
                Catch ex As Exception
                    ' something cocked up lets just count as one message
                    txtactivemessagecounter = 1
                End Try
                ' This exact text has no leading number, so it counts as one message.
                If Label_infoB.Text = "New Message Click To View" Then txtactivemessagecounter = 1
            End If
            ' Each finished search adds one message to the running total.
            txtactivemessagecounter = txtactivemessagecounter + 1
            With Label_infoB
                If txtactivemessagecounter > 1 Then
                    .Text = txtactivemessagecounter & " .New Messages."
                Else
                    .Text = txtactivemessagecounter & " .New Message."
                End If
                .BackColor = infoback_color
                .ForeColor = infocolor
                .Enabled = True
                .Refresh()
            End With

            With Label_infoT
                .BackColor = infoback_color
                .ForeColor = infocolor
                .Text = BGW_infomsg
                .Refresh()
            End With
            ' The labels were refreshed above, so the blue highlight shows during this pause. The
            ' form does not respond to input for these two seconds.
            Threading.Thread.Sleep(2000)
            With Label_infoB
                .BackColor = System.Drawing.Color.Transparent
                .ForeColor = System.Drawing.Color.Black
                .Enabled = True
                .Cursor = Cursors.Hand
                ' Appends " Click To View" only once, however many runs add messages.
                If InStr(.Text, "Click To View", CompareMethod.Text) <> 0 Then
                Else
                    .Text = .Text & " Click To View"
                End If
            End With
            Label_infoT.Text = ""
        End If

        ' now remove the search for programs text
        Dim readcontrolname As Object

        For Each readcontrolname In Panel_Start_Right.Controls
            If readcontrolname.name = "CHECK ALREADY RUNNING>" Then
                ' fix a situation if checking for programs then go to another screen then return
                BGW_Running = False
                CFP_build_detectPage()
            End If
            If readcontrolname.name = "BACKGROUND CHECK>" Then
                ' this could be a panel or label 
                If TypeOf (readcontrolname) Is Panel Then
                    Try
                        readcontrolname.BackgroundImage = acdb_graphic_bmp_normal
                    Catch ex As Exception
                        readcontrolname.backcolor = acdb_graphics_backcolor_normal
                    End Try
                    readcontrolname.tag = 0
                Else
                    Try
                        readcontrolname.parent.BackgroundImage = acdb_graphic_bmp_normal
                    Catch ex As Exception
                        readcontrolname.parent.backcolor = acdb_graphics_backcolor_normal
                    End Try
                    readcontrolname.parent.tag = 0
                End If
            End If
            If readcontrolname.name = "RESUME BACKGROUND CHECK>" Then
                Dim removecontrol As Control
                If TypeOf (readcontrolname) Is Panel Then
                    removecontrol = readcontrolname
                Else
                    removecontrol = readcontrolname.parent
                End If
                removecontrol.Dispose()
            End If

        Next
        If BGW_cancelRun Then
            Me.Text = Application.ProductName & " Saving Background Search Data. Please Wait."
            Me.Refresh()
            Dim readback As Integer
            readback = FreeFile()
            FileOpen(readback, BGW_savedatafile, OpenMode.Output, OpenAccess.Write)
            ' The file starts with six header lines. The registry line count below relies on that.
            PrintLine(readback, Application.ProductName)
            PrintLine(readback, "")
            PrintLine(readback, "Save Data From Search For Programs")
            PrintLine(readback, "")
            PrintLine(readback, "Last Item Number=" & CFP_lastitem)
            PrintLine(readback, "List Completed=" & CFP_listComplete)
            Dim savedata As String
            For found_rec = 0 To CFP_myApps.Count - 1
                Try
                    ' A failed read still writes a line, so there is one line for each entry.
                    savedata = CFP_myApps(found_rec)
                Catch ex As Exception
                    savedata = ""
                End Try
                Try
                    ' Each record is "name|path". A path that already starts with "|" gets no
                    ' second separator.
                    If Mid(CFP_myAppsPath(found_rec), 1, 1) = "|" Then
                        savedata = savedata & CFP_myAppsPath(found_rec)
                    Else
                        savedata = savedata & "|" & CFP_myAppsPath(found_rec)
                    End If
                Catch ex As Exception
                    savedata = ""
                End Try
                PrintLine(readback, savedata)
            Next
            FileClose(readback)
            ' Total lines are entries plus the six header lines. For example, 40 entries give 46.
            My.Computer.Registry.SetValue(acdb_registry_path, "LastAppCheckedLineCount", CFP_myApps.Count + 6)
            My.Computer.Registry.SetValue(acdb_registry_path, "LastAppChecked", CFP_lastitem)
        Else
            ' background check enabled delete the save data file
            Try
                ' Failure here is ignored, for example when no save file exists. The registry
                ' values are still reset to 0.
                My.Computer.FileSystem.DeleteFile(BGW_savedatafile)
            Catch
            End Try
            My.Computer.Registry.SetValue(acdb_registry_path, "LastAppCheckedLineCount", 0)
            My.Computer.Registry.SetValue(acdb_registry_path, "LastAppChecked", 0)
        End If
        Me.Text = Application.ProductName
        BGW_Running = False
        ' DoWork clears BGW_ReRun, so this restart happens once for each request made during the
        ' run, after this run's data is saved.
        If BGW_ReRun Then BackgroundWorker1.RunWorkerAsync()

    End Sub

End Class
