' Keeps the left menu and the drive list on the start page in step with user clicks and with the
' machine's drives. Clicking the licence label switches the settings icon into its go-back state
' if needed, then restyles the left menu panels so only the licence entry looks selected, and
' builds the licence page. A self-rearming timer polls the drives, compares them with a snapshot
' from the last redraw, and on any difference calls update_mycomputer. update_mycomputer rebuilds
' one panel per drive in the right panel. BGW_myc_updating is raised by the timer before that
' rebuild and lowered at its end.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Partial Public Class Form1

    Public Sub LblLicence_Click(sender As Object, e As EventArgs) Handles LblLicence.Click
        ' The settings icon is only switched when its Tag is "settings". It first shows the click
        ' image and builds the main menu, then ends with the go-back image and Tag "goback", so a
        ' second click skips this block.
        If PictureBox_Settings.Tag = "settings" Then
            With PictureBox_Settings
                .BackgroundImage = My.Resources.settingsclick
                .Refresh()
            End With
            Call settings_build_main_menu()
            With PictureBox_Settings
                .BackgroundImage = My.Resources.goback
                .Tag = "goback"
                .Refresh()
            End With
        End If
        Dim BTN As Control
        ' Every Panel in the left menu is first reset to the normal look and Tag 0, so the
        ' previous selection is cleared before the licence entry alone gets the selected look and
        ' Tag 2.
        For Each BTN In Panel_Start_left.Controls
            If TypeOf BTN Is Panel Then
                Try
                    ' If assigning the image throws, the panel gets a plain back colour instead,
                    ' so the menu still shows normal and selected states.
                    BTN.BackgroundImage = acdb_graphic_bmp_normal
                Catch ex As Exception
                    BTN.BackColor = acdb_graphics_backcolor_normal
                End Try
                If BTN.Name = "spacer" Then
                    Try
                        Dim SPACE As Label = BTN
                        SPACE.Image = Nothing
                        SPACE.BackgroundImage = Nothing
                    Catch ex As Exception
                    End Try
                End If
                BTN.Tag = 0
                If BTN.Name = "LICENCE>" Then
                    Try
                        BTN.BackgroundImage = acdb_graphic_bmp_selected
                    Catch ex As Exception
                        BTN.BackColor = acdb_graphics_backcolor_selected
                    End Try
                    BTN.Tag = 2
                    ' The licence page is built only when the panel named "LICENCE>" is found in
                    ' the left menu; with no such panel, the loop only clears the selection.
                    Call build_licence_page()
                End If
            End If
        Next
    End Sub

    Private Sub Timer_mycomputer_Tick(sender As Object, e As EventArgs) Handles Timer_mycomputer.Tick
        With Timer_mycomputer
            .Enabled = False
            .Interval = 5000
        End With
        'get new list of drives
        ReDim BGW_myc_drives(0)
        ' The current drive list is read fresh on each tick into BGW_myc_drives, one entry per
        ' drive index.
        For F As Integer = 0 To My.Computer.FileSystem.Drives.Count - 1
            ReDim Preserve BGW_myc_drives(F)
            BGW_myc_drives(F) = My.Computer.FileSystem.Drives(F)
        Next F
        Dim drive_info_has_changed As Boolean = False
        ' A change in drive count counts as a change straight away. Otherwise drives are compared
        ' index by index, and the first difference ends the scan.
        If BGW_myc_drives.Count <> BGW_myc_drives_previous.Count Then
            drive_info_has_changed = True
        Else
            For F As Integer = 0 To BGW_myc_drives.Count - 1
                ' A missing snapshot entry or a different drive name at the same index also counts
                ' as a change.
                If BGW_myc_drives_previous(F) IsNot Nothing AndAlso BGW_myc_drives(F).Name = BGW_myc_drives_previous(F).Name Then
                    ' Reading these properties can throw, for example for a drive that is not
                    ' ready. The exception is swallowed, so that index counts as unchanged and the
                    ' scan moves on.
                    Try
                        If BGW_myc_drives(F).AvailableFreeSpace <> BGW_myc_drives_previous(F).AvailableFreeSpace Then
                            drive_info_has_changed = True
                            Exit For
                        End If
                        If BGW_myc_drives(F).DriveFormat <> BGW_myc_drives_previous(F).DriveFormat Then
                            drive_info_has_changed = True
                            Exit For
                        End If
                        If BGW_myc_drives(F).DriveType <> BGW_myc_drives_previous(F).DriveType Then
                            drive_info_has_changed = True
                            Exit For
                        End If
                        If BGW_myc_drives(F).TotalFreeSpace <> BGW_myc_drives_previous(F).TotalFreeSpace Then
                            drive_info_has_changed = True
                            Exit For
                        End If
                        If BGW_myc_drives(F).TotalSize <> BGW_myc_drives_previous(F).TotalSize Then
                            drive_info_has_changed = True
                            Exit For
                        End If
                        If BGW_myc_drives(F).VolumeLabel <> BGW_myc_drives_previous(F).VolumeLabel Then
                            drive_info_has_changed = True
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    drive_info_has_changed = True
                    Exit For
                End If
            Next F
        End If
        If drive_info_has_changed = True Then
            BGW_myc_updating = True
            Call update_mycomputer()
            ' The snapshot is copied only after a redraw, so the next tick compares against what
            ' is on screen: the values themselves, as a DriveInfo reads the disk at each access.
            ReDim BGW_myc_drives_previous(0)
            For F As Integer = 0 To BGW_myc_drives.Count - 1
                ReDim Preserve BGW_myc_drives_previous(F)
                Dim D As DriveInfo = BGW_myc_drives(F)
                Try
                    BGW_myc_drives_previous(F) = New With {D.Name, D.AvailableFreeSpace, D.DriveFormat, D.DriveType, D.TotalFreeSpace, D.TotalSize, D.VolumeLabel}
                Catch ex As Exception
                    ' A drive that cannot be read, such as one not ready, keeps its DriveInfo.
                    BGW_myc_drives_previous(F) = D
                End Try
            Next F
        End If
        If BGW_myc_stoprun = False Then
            Timer_mycomputer.Enabled = True
        End If
    End Sub

    Private Sub update_mycomputer()
        'also refreshes computer drive data
        Dim BTNtop As Double = 8
        Dim BTNmargin As Double = 8
        Dim BTNname As String
        Dim BTNdesc As String
        Dim BTNtotalunit As String
        Dim BTNfreeunit As String
        Dim BTNtotalsize As Double
        Dim BTNfreesize As Double
        Dim FV As Boolean = False
        If ac3_pro_version = 2 Then FV = True
        Try
            ' The loop counts down because disposing a control removes it from the Controls
            ' collection and shifts the indexes above it. Only Panels are removed; other controls
            ' in the right panel stay.
            For I As Integer = Panel_Start_Right.Controls.Count - 1 To 0 Step -1
                Dim BTN As Control = Panel_Start_Right.Controls(I)
                If TypeOf BTN Is Panel Then BTN.Dispose()
            Next I
        Catch ex As Exception
        End Try
        For I As Integer = 0 To BGW_myc_drives.Count - 1
            Try
                BTNname = BGW_myc_drives(I).Name & " " & BGW_myc_drives(I).VolumeLabel & "  "
            Catch ex As Exception
                ' When the volume label cannot be read, the exception text is shown after the
                ' drive name instead.
                BTNname = BGW_myc_drives(I).Name & " " & ex.Message & "  "
            End Try
            Try
                BTNtotalunit = " Bytes"
                BTNfreeunit = " Bytes"
                BTNtotalsize = BGW_myc_drives(I).TotalSize
                BTNfreesize = BGW_myc_drives(I).AvailableFreeSpace
                ' Each size is divided by 1024 while it stays above 1024, up to TB. For example,
                ' 500,107,862,016 bytes gives 488,386,584 KB, then 476,940 MB, then 465.76 GB,
                ' which Format "0" shows as "466 GB".
                If BTNtotalsize > 1024 Then
                    BTNtotalsize = BTNtotalsize / 1024
                    BTNtotalunit = " KB"
                End If
                If BTNtotalsize > 1024 Then
                    BTNtotalsize = BTNtotalsize / 1024
                    BTNtotalunit = " MB"
                End If
                If BTNtotalsize > 1024 Then
                    BTNtotalsize = BTNtotalsize / 1024
                    BTNtotalunit = " GB"
                End If
                If BTNtotalsize > 1024 Then
                    BTNtotalsize = BTNtotalsize / 1024
                    BTNtotalunit = " TB"
                End If
                If BTNfreesize > 1024 Then
                    BTNfreesize = BTNfreesize / 1024
                    BTNfreeunit = " KB"
                End If
                If BTNfreesize > 1024 Then
                    BTNfreesize = BTNfreesize / 1024
                    BTNfreeunit = " MB"
                End If
                If BTNfreesize > 1024 Then
                    BTNfreesize = BTNfreesize / 1024
                    BTNfreeunit = " GB"
                End If
                If BTNfreesize > 1024 Then
                    BTNfreesize = BTNfreesize / 1024
                    BTNfreeunit = " TB"
                End If
                BTNdesc = BGW_myc_drives(I).DriveType.ToString & " {" & BGW_myc_drives(I).DriveFormat & "}    Size: " & Format(BTNtotalsize, "0") & BTNtotalunit & "    Free: " & Format(BTNfreesize, "0") & BTNfreeunit & "  "
                ' FV is true only when ac3_pro_version is 2. It chooses the second line of the
                ' description and is also passed on to add_mycomputer_panel.
                If FV = True Then
                    BTNdesc &= ControlChars.NewLine & "Click For More Details  "
                Else
                    BTNdesc &= ControlChars.NewLine & "More Detail Available In PRO Version  "
                End If
            Catch ex As Exception
                BTNdesc = ex.Message
                ' A line break is added only when the exception message does not already contain
                ' one, so in both cases the note starts on a new line.
                If InStr(BTNdesc, ControlChars.NewLine, CompareMethod.Text) <> 0 Then
                    If FV = True Then
                        BTNdesc &= "Click For More Details  "
                    Else
                        BTNdesc &= "More Detail Available In PRO Version  "
                    End If
                Else
                    If FV = True Then
                        BTNdesc &= ControlChars.NewLine & "Click For More Detail"
                    Else
                        BTNdesc &= ControlChars.NewLine & "More Detail Available In PRO Version"
                    End If
                End If
            End Try
            ' Panels are stacked top to bottom, starting 8 pixels down and as wide as the client
            ' area minus a margin on each side.
            Call add_mycomputer_panel(I, Panel_Start_Right, BTNtop, BTNmargin, _
                                Panel_Start_Right.ClientRectangle.Width - (BTNmargin * 2), _
                                acdb_settings_buttons_height, _
                                BTNname, BTNdesc, False, True, False, FV)
            ' Each panel moves the next one down by the button height plus the 8-pixel margin.
            ' With a height of 60, the tops are 8, 76 and 144.
            BTNtop += acdb_settings_buttons_height + BTNmargin

        Next I
        BGW_myc_updating = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
