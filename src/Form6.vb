''' <summary>
''' Runs a five-panel wizard that scans chosen drives and folders for empty folders, zero-length
''' files and file names that occur more than once, then shows what it found. Panels 1 to 3 collect
''' the roots and options, panel 4 runs BackgroundWorker1, and panel 5 reads the results back from
''' text files in treetemp. The worker walks folders breadth-first by appending every subfolder it
''' finds to the hidden list box lb and visiting entries by index. It hands status to the UI thread
''' through ReportProgress codes, each paired with one bgmsg field. Pausing, resuming and leaving
''' are coordinated only through the stoprun and exitsearch flags.
''' </summary>
Public Class Form6
    ''' <summary>
    ''' Set True by Stop, Back, Results and form closing. The worker checks it after each Dir step
    ''' and, while it stays True, waits inside a DoEvents loop; Resume sets it back to False.
    ''' </summary>
    Private stoprun As Boolean
    ''' <summary>
    ''' Checked only inside the worker's pause loops, so a True value ends DoWork only once stoprun
    ''' has also made the worker pause.
    ''' </summary>
    Private exitsearch As Boolean
    Private selected_drivecount As Integer
    Private selected_foldercount As Integer
    ''' <summary>
    ''' Receives zerofile.txt, zerofolder.txt and one &lt;letter&gt;_file.txt per first character of
    ''' file names. The files are emptied at the start of each scan and again when the form closes.
    ''' </summary>
    Private treetemp As String = acappdatapath & "\treetemp"
    ''' <summary>
    ''' Index in lb where the next pass of the worker's For loop begins. It is reset to 0 on start,
    ''' saved when the worker pauses and set past the last visited entry after each pass.
    ''' </summary>
    Private currentposition As Integer
    ''' <summary>
    ''' This counter and the two below it are reset on start, raised only by the worker and shown
    ''' through bgmsg3, bgmsg6 and bgmsg7.
    ''' </summary>
    Private currentfilecount As Integer
    Private currentemptyfolders As Integer
    Private currentzerofiles As Integer
    ''' <summary>
    ''' Running byte total of every file counted in this scan. It is a Double so that large sums do
    ''' not overflow before they are turned into a unit string.
    ''' </summary>
    Private filesize As Double
    ''' <summary>
    ''' Hidden work queue of folder paths. It is seeded with the chosen roots and grows as the
    ''' worker appends subfolders, so the scan ends only when the index catches up with its count.
    ''' </summary>
    Private lb As New ListBox
    ''' <summary>
    ''' Folder the worker is processing. A trailing backslash is added so that file names can be
    ''' appended to it directly.
    ''' </summary>
    Private currentfolder As String
    ''' <summary>
    ''' bgmsgN is set by the worker just before ReportProgress(-N). ProgressChanged then copies it
    ''' into label N on the UI thread.
    ''' </summary>
    Private bgmsg1 As String
    Private bgmsg2 As String
    Private bgmsg3 As String
    Private bgmsg4 As String
    Private bgmsg5 As String
    Private bgmsg6 As String
    Private bgmsg7 As String
    ''' <summary>
    ''' These three flags copy the option checkboxes when Start is pressed, so the worker reads a
    ''' fixed choice for the whole scan.
    ''' </summary>
    Private chk_zerofolders As Boolean
    Private chk_zerofiles As Boolean
    Private chk_duplicate As Boolean


    ''' <summary>
    ''' Copies Form1's bounds, opens on panel 1 with the drive list filled, and builds the option
    ''' list.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Top = Form1.Top
        Me.Left = Form1.Left
        Me.Width = Form1.Width
        Me.Height = Form1.Height
        Panel1.Visible = True
        pnl1_Button3.Select()
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        get_drives()
        ' The order of these three items matters, because later code reads the options by index 0,
        ' 1 and 2.
        pnl2_CheckedListBox2.Items.Add("Find Empty Folders")
        pnl2_CheckedListBox2.Items.Add("Find Zero Length Files")
        pnl2_CheckedListBox2.Items.Add("Find Duplicated File Names")
        Try
            ' Marks the searcher as loaded in the registry; FormClosed sets the same value back to
            ' False. A failed write is ignored here.
            My.Computer.Registry.SetValue(acdb_registry_path & "\loaded", "searcher", True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Gives all five wizard panels the same rectangle with a 5 pixel margin, and the code shows
    ''' only one at a time. For example, an 800 by 600 client area gives each panel 790 by 590 at
    ''' (5,5).
    ''' </summary>
    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        With Panel1
            .Top = 5
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height - .Top * 2
        End With

        With Panel2
            .Top = 5
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height - .Top * 2
        End With

        With Panel3
            .Top = 5
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height - .Top * 2
        End With

        With Panel4
            .Top = 5
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height - .Top * 2
        End With

        With Panel5
            .Top = 5
            .Left = 5
            .Width = Me.ClientRectangle.Width - .Left * 2
            .Height = Me.ClientRectangle.Height - .Top * 2
        End With

    End Sub

    ''' <summary>
    ''' Adds each drive's root directory to the checked list. A drive whose root cannot be read
    ''' raises an exception, which is caught, so that drive is left out.
    ''' </summary>
    Private Sub get_drives()
        pnl1_CheckedListBox1.Items.Clear()
        For ctr As Integer = 0 To My.Computer.FileSystem.Drives.Count - 1
            Try
                pnl1_CheckedListBox1.Items.Add(My.Computer.FileSystem.Drives(ctr).RootDirectory.ToString)
            Catch ex As Exception

            End Try

        Next
    End Sub
    ''' <summary>
    ''' Adds the dialog's folder to the search list without looking at the dialog result. A
    ''' cancelled dialog therefore adds an empty entry, which the worker skips.
    ''' </summary>
    Private Sub pnl1_Button2_Click(sender As Object, e As EventArgs) Handles pnl1_Button2.Click
        With FolderBrowserDialog1
            .SelectedPath = ""
            .ShowDialog()
        End With

        pnl1_ListBox2.Items.Add(FolderBrowserDialog1.SelectedPath)
        FolderBrowserDialog1.SelectedPath = ""

    End Sub

    ''' <summary>
    ''' Stacks the panel 1 controls from the top, each at most a quarter of the panel's height.
    ''' Button2 sits to the right of the drive list at the same size. For a width of 790, the list
    ''' is (790-10-2)/2 = 389 wide and the button starts at 5+389+4 = 398.
    ''' </summary>
    Private Sub Panel1_Resize(sender As Object, e As EventArgs) Handles Panel1.Resize
        With pnl1_TextBox1
            .Top = 5
            .Left = 5
            .Width = Panel1.ClientRectangle.Width - .Left * 2
            .Height = Panel1.ClientRectangle.Height / 4
        End With

        With pnl1_Label1
            .Top = pnl1_TextBox1.Top + pnl1_TextBox1.Height + 2
            .Left = 5
            .Width = Panel1.ClientRectangle.Width - .Left * 2
        End With

        With pnl1_CheckedListBox1
            .Top = pnl1_Label1.Top + pnl1_Label1.Height + 2
            .Left = 5
            .Width = (Panel1.ClientRectangle.Width - .Left * 2 - 2) / 2
            .Height = Panel1.ClientRectangle.Height / 4
        End With

        With pnl1_Button2
            .Top = pnl1_CheckedListBox1.Top
            .Left = pnl1_CheckedListBox1.Left + pnl1_CheckedListBox1.Width + 4
            .Width = pnl1_CheckedListBox1.Width
            .Height = pnl1_CheckedListBox1.Height
        End With

        With pnl1_Label2
            .Top = pnl1_CheckedListBox1.Top + pnl1_CheckedListBox1.Height + 2
            .Left = 5
            .Width = Panel1.ClientRectangle.Width - .Left * 2
        End With

        With pnl1_ListBox2
            .Top = pnl1_Label2.Top + pnl1_Label2.Height + 2
            .Left = 5
            .Width = Panel1.ClientRectangle.Width - .Left * 2
            .Height = Panel1.ClientRectangle.Height / 4
        End With

        With pnl1_Button3
            .Top = pnl1_ListBox2.Top + pnl1_ListBox2.Height + 5
            .Width = Panel1.ClientRectangle.Width / 5
            .Left = Panel1.ClientRectangle.Width - 5 - .Width
        End With

        With pnl1_Button1
            .Top = pnl1_Button3.Top
            .Left = 5
            .Width = Panel1.ClientRectangle.Width / 3
        End With
    End Sub

    ''' <summary>
    ''' Keeps the search list in step with the drive checkboxes. It runs on SelectedIndexChanged,
    ''' MouseUp and KeyUp, which let it read the check state after the change, rather than on
    ''' ItemCheck, which fires before the new state is stored.
    ''' </summary>
    Private Sub pnl1_CheckedListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pnl1_CheckedListBox1.SelectedIndexChanged, pnl1_CheckedListBox1.MouseUp, pnl1_CheckedListBox1.KeyUp
        Dim selectedvalue As Boolean
        Dim ctr As Integer
        Dim ctr2 As Integer
        Dim existschklistbox As Boolean
        For ctr = 0 To (pnl1_CheckedListBox1.Items.Count - 1)
            If pnl1_CheckedListBox1.GetItemChecked(ctr) Then
                selectedvalue = True
            Else
                selectedvalue = False
            End If
            existschklistbox = False
            ' Walks backwards so RemoveAt does not shift entries that have not been visited yet.
            ' Every copy of an unchecked root is removed, including one added through the folder
            ' dialog, such as C:\.
            For ctr2 = (pnl1_ListBox2.Items.Count - 1) To 0 Step -1
                If pnl1_ListBox2.Items(ctr2) = pnl1_CheckedListBox1.Items(ctr) Then
                    existschklistbox = True
                    If Not selectedvalue Then
                        pnl1_ListBox2.Items.RemoveAt(ctr2)
                    End If
                End If
            Next
            ' A checked drive is added only if no entry already equals its root, so checking the
            ' same drive again does not add it twice.
            If selectedvalue Then
                If Not existschklistbox Then
                    pnl1_ListBox2.Items.Add(pnl1_CheckedListBox1.Items(ctr))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the selected folder. If that folder is a drive root, it also unchecks the drive so
    ''' the two lists stay consistent. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub pnl1_Button1_Click(sender As Object, e As EventArgs) Handles pnl1_Button1.Click
        Try
            If pnl1_ListBox2.SelectedIndex > -1 Then
                Dim strselected As String = CType(pnl1_ListBox2.SelectedItem, String)
                pnl1_ListBox2.Items.RemoveAt(pnl1_ListBox2.SelectedIndex)
                Dim ctr As Integer
                For ctr = (pnl1_CheckedListBox1.Items.Count - 1) To 0 Step -1
                    If pnl1_CheckedListBox1.Items(ctr) = strselected Then
                        pnl1_CheckedListBox1.SetItemChecked(ctr, False)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lays out panel 2: description, folder summary, option list, then Back on the left and Next
    ''' on the right, each a fifth of the width.
    ''' </summary>
    Private Sub Panel2_Resize(sender As Object, e As EventArgs) Handles Panel2.Resize
        With pnl2_TextBox1
            .Top = 5
            .Left = 5
            .Width = Panel2.ClientRectangle.Width - .Left * 2
            .Height = Panel2.ClientRectangle.Height / 4
        End With

        With pnl2_Label1
            .Top = pnl2_TextBox1.Top + pnl2_TextBox1.Height + 2
            .Left = 5
            .Width = Panel2.ClientRectangle.Width - .Left * 2
        End With

        With pnl2_TextBox2
            .Top = pnl2_Label1.Top + pnl2_Label1.Height + 2
            .Left = 5
            .Width = Panel2.ClientRectangle.Width - .Left * 2
            .Height = Panel2.ClientRectangle.Height / 4
        End With

        With pnl2_Label3
            .Top = pnl2_TextBox2.Top + pnl2_TextBox2.Height + 2
            .Left = 5
            .Width = Panel2.ClientRectangle.Width - .Left * 2
        End With

        With pnl2_CheckedListBox2
            .Top = pnl2_Label3.Top + pnl2_Label3.Height + 2
            .Left = 5
            .Width = Panel2.ClientRectangle.Width - .Left * 2
            .Height = Panel2.ClientRectangle.Height / 4
        End With

        With pnl2_Button2
            .Top = pnl2_CheckedListBox2.Top + pnl2_CheckedListBox2.Height + 5
            .Left = 5
            .Width = Panel2.ClientRectangle.Width / 5
        End With

        With pnl2_Button3
            .Top = pnl2_Button2.Top
            .Width = pnl2_Button2.Width
            .Left = Panel2.ClientRectangle.Width - 5 - .Width
        End With
    End Sub

    ''' <summary>
    ''' Moves to panel 2 and lists the chosen folders one per line, joining with CRLF only between
    ''' entries so there is no trailing blank line.
    ''' </summary>
    Private Sub pnl1_Button3_Click(sender As Object, e As EventArgs) Handles pnl1_Button3.Click
        Panel1.Visible = False
        Panel2.Visible = True
        pnl2_Button3.Select()
        pnl2_TextBox2.Text = ""
        For ctr As Integer = 0 To pnl1_ListBox2.Items.Count - 1
            If pnl2_TextBox2.Text = "" Then
                pnl2_TextBox2.Text = pnl1_ListBox2.Items(ctr)
            Else
                pnl2_TextBox2.Text = pnl2_TextBox2.Text & vbCrLf & pnl1_ListBox2.Items(ctr)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Goes back to panel 1. The folder list is kept, so the user's choices survive the round trip.
    ''' </summary>
    Private Sub pnl2_Button2_Click(sender As Object, e As EventArgs) Handles pnl2_Button2.Click
        Panel1.Visible = True
        pnl1_Button3.Select()
        Panel2.Visible = False
    End Sub

    ''' <summary>
    ''' Moves to panel 3 and fills two summaries: every chosen folder, and only the options that are
    ''' checked, each joined the same way as on panel 2.
    ''' </summary>
    Private Sub pnl2_Button3_Click(sender As Object, e As EventArgs) Handles pnl2_Button3.Click
        Panel2.Visible = False
        pnl3_Button3.Select()
        Panel3.Visible = True
        pnl3_TextBox2.Text = ""
        pnl3_TextBox3.Text = ""
        For ctr As Integer = 0 To pnl1_ListBox2.Items.Count - 1
            If pnl3_TextBox2.Text = "" Then
                pnl3_TextBox2.Text = pnl1_ListBox2.Items(ctr)
            Else
                pnl3_TextBox2.Text = pnl3_TextBox2.Text & vbCrLf & pnl1_ListBox2.Items(ctr)
            End If
        Next
        For ctr As Integer = 0 To pnl2_CheckedListBox2.Items.Count - 1
            If pnl2_CheckedListBox2.GetItemChecked(ctr) Then
                If pnl3_TextBox3.Text = "" Then
                    pnl3_TextBox3.Text = pnl2_CheckedListBox2.Items(ctr)
                Else
                    pnl3_TextBox3.Text = pnl3_TextBox3.Text & vbCrLf & pnl2_CheckedListBox2.Items(ctr)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Lays out panel 3 in the same way as panel 2, with a third text box in place of the option
    ''' list.
    ''' </summary>
    Private Sub Panel3_Resize(sender As Object, e As EventArgs) Handles Panel3.Resize
        With pnl3_TextBox1
            .Top = 5
            .Left = 5
            .Width = Panel3.ClientRectangle.Width - .Left * 2
            .Height = Panel3.ClientRectangle.Height / 4
        End With

        With pnl3_Label1
            .Top = pnl3_TextBox1.Top + pnl3_TextBox1.Height + 2
            .Left = 5
            .Width = Panel3.ClientRectangle.Width - .Left * 2
        End With

        With pnl3_TextBox2
            .Top = pnl3_Label1.Top + pnl3_Label1.Height + 2
            .Left = 5
            .Width = Panel3.ClientRectangle.Width - .Left * 2
            .Height = Panel3.ClientRectangle.Height / 4
        End With

        With pnl3_Label3
            .Top = pnl3_TextBox2.Top + pnl3_TextBox2.Height + 2
            .Left = 5
            .Width = Panel3.ClientRectangle.Width - .Left * 2
        End With

        With pnl3_TextBox3
            .Top = pnl3_Label3.Top + pnl3_Label3.Height + 2
            .Left = 5
            .Width = Panel3.ClientRectangle.Width - .Left * 2
            .Height = Panel3.ClientRectangle.Height / 4
        End With

        With pnl3_Button2
            .Top = pnl3_TextBox3.Top + pnl3_TextBox3.Height + 5
            .Left = 5
            .Width = Panel3.ClientRectangle.Width / 5
        End With

        With pnl3_Button3
            .Top = pnl3_Button2.Top
            .Width = pnl3_Button2.Width
            .Left = Panel3.ClientRectangle.Width - 5 - .Width
        End With
    End Sub

    ''' <summary>
    ''' Goes back to panel 2 without touching the option checks.
    ''' </summary>
    Private Sub pnl3_Button2_Click(sender As Object, e As EventArgs) Handles pnl3_Button2.Click
        Panel2.Visible = True
        pnl2_Button3.Select()
        Panel3.Visible = False
    End Sub

    ''' <summary>
    ''' Starts a scan. It resets all counters, copies the roots into both the visible list and the
    ''' queue lb, records the options, switches to panel 4 and starts the worker. RunWorkerAsync
    ''' raises an exception if the worker is still busy, so any earlier run has to have returned
    ''' first.
    ''' </summary>
    Private Sub pnl3_Button3_Click(sender As Object, e As EventArgs) Handles pnl3_Button3.Click
        stoprun = False
        exitsearch = False
        currentposition = 0
        currentfilecount = 0
        currentemptyfolders = 0
        currentzerofiles = 0
        filesize = 0
        pnl4_ListBox1.Items.Clear()
        lb.Items.Clear()
        For ctr = 0 To (pnl1_ListBox2.Items.Count - 1)
            pnl4_ListBox1.Items.Add(pnl1_ListBox2.Items(ctr))
            lb.Items.Add(pnl1_ListBox2.Items(ctr))
        Next

        ' Indexes 0, 1 and 2 follow the order in which Form1_Load added the options.
        If pnl2_CheckedListBox2.GetItemChecked(0) Then
            chk_zerofolders = True
        Else
            chk_zerofolders = False
        End If
        If pnl2_CheckedListBox2.GetItemChecked(1) Then
            chk_zerofiles = True
        Else
            chk_zerofiles = False
        End If
        If pnl2_CheckedListBox2.GetItemChecked(2) Then
            chk_duplicate = True
        Else
            chk_duplicate = False
        End If
        Panel3.Visible = False
        Panel4.Visible = True
        pnl4_Button1.Select()
        pnl4_Button1.Enabled = True
        pnl4_Button1.Text = "Stop"
        pnl4_Button2.Enabled = False
        pnl4_Button3.Enabled = False
        ' The bar shows a marquee until the first numeric progress report switches it to
        ' Continuous.
        pnl4_ProgressBar1.Style = ProgressBarStyle.Marquee
        ' Lets panel 4 paint before the worker begins reporting.
        Application.DoEvents()
        BackgroundWorker1.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Toggles between Stop and Resume. stoprun is set True first, so the Resume branch has to
    ''' clear it again. While paused, Back and Results are enabled. The worker notices a new value
    ''' only after its next Dir step.
    ''' </summary>
    Private Sub pnl4_Button1_Click(sender As Object, e As EventArgs) Handles pnl4_Button1.Click
        stoprun = True
        If pnl4_Button1.Text = "Stop" Then
            pnl4_Button1.Text = "Resume"
            pnl4_Button2.Enabled = True
            pnl4_Button3.Enabled = True
            pnl4_ProgressBar1.Style = ProgressBarStyle.Blocks
            pnl4_ProgressBar1.Value = 0

        Else
            pnl4_Button1.Text = "Stop"
            pnl4_Button2.Enabled = False
            pnl4_Button3.Enabled = False
            stoprun = False
            pnl4_ProgressBar1.Style = ProgressBarStyle.Marquee
        End If
    End Sub

    ''' <summary>
    ''' Places the folder list on the left half and right-aligns the three buttons, with gaps equal
    ''' to the list's Left. For a width of 790, the list is 395 wide and each button (790-25-395)/3
    ''' = 123 wide, so Button1 sits at 662, Button2 at 534 and Button3 at 406.
    ''' </summary>
    Private Sub Panel4_Resize(sender As Object, e As EventArgs) Handles Panel4.Resize
        With pnl4_TextBox1
            .Top = 5
            .Left = 5
            .Width = Panel4.ClientRectangle.Width - .Left * 2
            .Height = Panel4.ClientRectangle.Height / 4
        End With

        With pnl4_ListBox1
            .Top = pnl4_TextBox1.Top + pnl4_TextBox1.Height + 5
            .Left = 5
            .Width = Panel4.ClientRectangle.Width / 2
            .Height = Panel4.ClientRectangle.Height - .Top - 5
        End With

        With pnl4_Button1
            .Width = (Panel4.ClientRectangle.Width - pnl4_ListBox1.Left * 5 - pnl4_ListBox1.Width) / 3
            .Top = Panel4.ClientRectangle.Height - 5 - .Height
            .Left = Panel4.ClientRectangle.Width - 5 - .Width
        End With

        With pnl4_Button2
            .Top = pnl4_Button1.Top
            .Left = pnl4_Button1.Left - pnl4_ListBox1.Left - pnl4_Button1.Width
            .Width = pnl4_Button1.Width
        End With

        With pnl4_Button3
            .Top = pnl4_Button1.Top
            .Left = pnl4_Button2.Left - pnl4_ListBox1.Left - pnl4_Button1.Width
            .Width = pnl4_Button1.Width
        End With

        With pnl4_ProgressBar1
            .Top = pnl4_Button2.Top - .Height - 5
            .Left = pnl4_ListBox1.Left + pnl4_ListBox1.Width + 5
            .Width = Panel4.ClientRectangle.Width - .Left - 5
        End With

        ' The status panel fills the space right of the list, from the list's top down to 5 pixels
        ' above the progress bar.
        With pnl4_Panel1
            .Top = pnl4_ListBox1.Top
            .Left = pnl4_ListBox1.Left + pnl4_ListBox1.Width + 2
            .Width = Panel4.ClientRectangle.Width - .Left - 5
            .Height = Panel4.ClientRectangle.Height - .Top - (Panel4.ClientRectangle.Height - pnl4_ProgressBar1.Top) - 5
        End With


    End Sub

    ''' <summary>
    ''' Stacks the six status labels with 5 pixel gaps. Each label is filled by the matching
    ''' ProgressChanged code from -2 to -7.
    ''' </summary>
    Private Sub pnl4_Panel1_Resize(sender As Object, e As EventArgs) Handles pnl4_Panel1.Resize
        With pnl4_Label2
            .Top = 2
            .Left = 2
            .Width = pnl4_Panel1.ClientRectangle.Width - .Left * 2
        End With

        With pnl4_Label3
            .Top = pnl4_Label2.Top + pnl4_Label2.Height + 5
            .Left = 2
            .Width = pnl4_Panel1.ClientRectangle.Width - .Left * 2
        End With

        With pnl4_Label4
            .Top = pnl4_Label3.Top + pnl4_Label3.Height + 5
            .Left = 2
            .Width = pnl4_Panel1.ClientRectangle.Width - .Left * 2
        End With
        With pnl4_Label5
            .Top = pnl4_Label4.Top + pnl4_Label4.Height + 5
            .Left = 2
            .Width = pnl4_Panel1.ClientRectangle.Width - .Left * 2
        End With

        With pnl4_Label6
            .Top = pnl4_Label5.Top + pnl4_Label5.Height + 5
            .Left = 2
            .Width = pnl4_Panel1.ClientRectangle.Width - .Left * 2
        End With

        With pnl4_Label7
            .Top = pnl4_Label6.Top + pnl4_Label6.Height + 5
            .Left = 2
            .Width = pnl4_Panel1.ClientRectangle.Width - .Left * 2
        End With

    End Sub

    ''' <summary>
    ''' Returns to panel 1 and sets both flags, so a running or paused worker leaves DoWork at its
    ''' next check. Result files stay in treetemp until the next scan or until the form closes.
    ''' </summary>
    Private Sub pnl4_Button2_Click(sender As Object, e As EventArgs) Handles pnl4_Button2.Click
        Panel4.Visible = False
        Panel1.Visible = True
        pnl1_Button3.Select()
        stoprun = True
        exitsearch = True

    End Sub

    Private Sub show_results()

    End Sub

    ''' <summary>
    ''' Puts four equal buttons across the top and gives every result view the same rectangle below
    ''' the label. For a width of 790, each button is 195 wide at left 5, 200, 395 and 590.
    ''' </summary>
    Private Sub Panel5_Resize(sender As Object, e As EventArgs) Handles Panel5.Resize
        With pnl5_Button1
            .Top = 5
            .Left = 5
            .Width = (Panel5.ClientRectangle.Width - 10) / 4
        End With

        With pnl5_Button2
            .Top = 5
            .Left = pnl5_Button1.Left + pnl5_Button1.Width
            .Width = pnl5_Button1.Width
        End With
        With pnl5_Button3
            .Top = 5
            .Left = pnl5_Button2.Left + pnl5_Button1.Width
            .Width = pnl5_Button1.Width
        End With
        With pnl5_Button4
            .Top = 5
            .Left = pnl5_Button3.Left + pnl5_Button1.Width
            .Width = pnl5_Button1.Width
        End With
        With pnl5_Label1
            ' Top of 5 times 2 plus the button height leaves a 5 pixel gap below the buttons; the
            ' views below use the same pattern under the label.
            .Top = pnl5_Button1.Top * 2 + pnl5_Button1.Height
            .Left = 5
            .Width = Panel5.ClientRectangle.Width - .Left * 2
        End With
        With pnl5_Panel1
            .Top = pnl5_Label1.Top * 2 + pnl5_Label1.Height
            .Left = 5
            .Width = Panel5.ClientRectangle.Width - .Left * 2
            .Height = Panel5.ClientRectangle.Height - .Top - 5
        End With
        With pnl5_Panel2
            .Top = pnl5_Label1.Top * 2 + pnl5_Label1.Height
            .Left = 5
            .Width = Panel5.ClientRectangle.Width - .Left * 2
            .Height = Panel5.ClientRectangle.Height - .Top - 5
        End With

        With pnl5_Panel3
            .Top = pnl5_Label1.Top * 2 + pnl5_Label1.Height
            .Left = 5
            .Width = Panel5.ClientRectangle.Width - .Left * 2
            .Height = Panel5.ClientRectangle.Height - .Top - 5
        End With

        With pnl5_ListBox_emptyfolders
            .Top = pnl5_Label1.Top * 2 + pnl5_Label1.Height
            .Left = 5
            .Width = Panel5.ClientRectangle.Width - .Left * 2
            .Height = Panel5.ClientRectangle.Height - .Top - 5
        End With
        With pnl5_ListBox_zerofiles
            .Top = pnl5_Label1.Top * 2 + pnl5_Label1.Height
            .Left = 5
            .Width = Panel5.ClientRectangle.Width - .Left * 2
            .Height = Panel5.ClientRectangle.Height - .Top - 5
        End With


    End Sub

    ''' <summary>
    ''' Switches to results and stops the worker through both flags. Each result button is enabled
    ''' only if its option is checked in the option list as it stands now.
    ''' </summary>
    Private Sub pnl4_Button3_Click(sender As Object, e As EventArgs) Handles pnl4_Button3.Click
        Panel4.Visible = False
        Panel5.Visible = True
        stoprun = True
        exitsearch = True
        If pnl2_CheckedListBox2.GetItemChecked(0) Then
            pnl5_Button1.Enabled = True
        Else
            pnl5_Button1.Enabled = False
        End If
        If pnl2_CheckedListBox2.GetItemChecked(1) Then
            pnl5_Button2.Enabled = True
        Else
            pnl5_Button2.Enabled = False
        End If
        If pnl2_CheckedListBox2.GetItemChecked(2) Then
            pnl5_Button3.Enabled = True
        Else
            pnl5_Button3.Enabled = False
        End If
        ' panel5_hidecontrols makes the progress panel visible, which is why the next lines hide
        ' it again after setting the prompt.
        panel5_hidecontrols()
        pnl5_Label1.Text = "Select An Option Above"
        pnl5_Panel1.Visible = False
    End Sub
    ''' <summary>
    ''' Hides every result view and shows the progress panel. DoEvents repaints it before the caller
    ''' starts any long file reading.
    ''' </summary>
    Private Sub panel5_hidecontrols()
        pnl5_ListBox_emptyfolders.Visible = False
        pnl5_ListBox_zerofiles.Visible = False
        pnl5_Panel2.Visible = False
        pnl5_Panel3.Visible = False
        pnl5_Panel1.Visible = True
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns to the start panel, leaving the result files in place for the next scan.
    ''' </summary>
    Private Sub pnl5_Button4_Click(sender As Object, e As EventArgs) Handles pnl5_Button4.Click
        Panel5.Visible = False
        Panel1.Visible = True
        pnl1_Button3.Select()
    End Sub


    ''' <summary>
    ''' Reads zerofolder.txt line by line into the list. The worker creates that file only on its
    ''' first match, so a missing file means no empty folder was recorded. FreeFile supplies an
    ''' unused VB file number.
    ''' </summary>
    Private Sub pnl5_Button1_Click(sender As Object, e As EventArgs) Handles pnl5_Button1.Click
        Dim file_id As Integer = FreeFile()
        pnl5_Label1.Text = "Displaying Empty Folders"
        panel5_hidecontrols()
        pnl5_ListBox_emptyfolders.Items.Clear()
        If My.Computer.FileSystem.FileExists(treetemp & "\zerofolder.txt") Then
            FileOpen(file_id, treetemp & "\zerofolder.txt", OpenMode.Input)
            Dim bgmsg As String

            Do While Not (EOF(file_id))
                bgmsg = LineInput(file_id)
                pnl5_ListBox_emptyfolders.Items.Add(bgmsg)
            Loop
            FileClose(file_id)
            ' The count is appended only when the file was read, so the placeholder message never
            ' shows a count.
            pnl5_Label1.Text = pnl5_Label1.Text & " - Count : " & pnl5_ListBox_emptyfolders.Items.Count & " - Double Click an item to open location"
        Else
            pnl5_ListBox_emptyfolders.Items.Add("No Empty Folders Found In The Search")
        End If
        pnl5_ListBox_emptyfolders.Visible = True
        pnl5_Panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Works like the empty-folder view, but reads zerofile.txt, which the worker writes one full
    ''' file path per line.
    ''' </summary>
    Private Sub pnl5_Button2_Click(sender As Object, e As EventArgs) Handles pnl5_Button2.Click
        Dim file_id As Integer = FreeFile()
        pnl5_Label1.Text = "Displaying Zero Length Files"
        panel5_hidecontrols()
        pnl5_ListBox_zerofiles.Items.Clear()
        If My.Computer.FileSystem.FileExists(treetemp & "\zerofile.txt") Then
            FileOpen(file_id, treetemp & "\zerofile.txt", OpenMode.Input)
            Dim bgmsg As String

            Do While Not (EOF(file_id))
                bgmsg = LineInput(file_id)
                pnl5_ListBox_zerofiles.Items.Add(bgmsg)
            Loop
            FileClose(file_id)
            pnl5_Label1.Text = pnl5_Label1.Text & " - Count : " & pnl5_ListBox_zerofiles.Items.Count & " - Double Click an item to open location"
        Else
            pnl5_ListBox_zerofiles.Items.Add("No Empty Files Found In The Search")
        End If
        pnl5_ListBox_zerofiles.Visible = True
        pnl5_Panel1.Visible = False
    End Sub


    ''' <summary>
    ''' Lists one key letter per index file in treetemp by taking the first character of each file
    ''' name, so A_file.txt becomes A. The two fixed result files are skipped by name. Entries
    ''' appear in the order GetFiles returns them.
    ''' </summary>
    Private Sub pnl5_Button3_Click(sender As Object, e As EventArgs) Handles pnl5_Button3.Click
        Dim ctr As Integer
        Dim folderitems As Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim shortname As String
        pnl5_Label1.Text = "Displaying Duplicated Files"
        panel5_hidecontrols()
        pnl5_pnl2_ListBox1.Items.Clear()
        pnl5_pnl2_ListBox2.Items.Clear()
        pnl5_pnl2_Button2.Enabled = False
        folderitems = My.Computer.FileSystem.GetFiles(treetemp)
        For ctr = 0 To folderitems.Count - 1
            Try
                shortname = My.Computer.FileSystem.GetName(folderitems(ctr))
                If shortname = "zerofile.txt" Then
                    Continue For
                ElseIf shortname = "zerofolder.txt" Then
                    Continue For
                Else
                    shortname = Mid(shortname, 1, 1)
                End If
                pnl5_pnl2_ListBox1.Items.Add(shortname)
            Catch ex As Exception

            End Try

        Next
        pnl5_Panel2.Visible = True
        pnl5_Panel1.Visible = False
    End Sub
    ''' <summary>
    ''' Centres the progress panel's label just above the middle and its bar just below it.
    ''' </summary>
    Private Sub pnl5_Panel1_Resize(sender As Object, e As EventArgs) Handles pnl5_Panel1.Resize
        With pnl5_pnl1_Label1
            .Top = pnl5_Panel1.ClientRectangle.Height / 2 - .Height - 5
            .Left = 5
            .Width = pnl5_Panel1.ClientRectangle.Width - .Left * 2
        End With
        With pnl5_pnl1_ProgressBar1
            .Top = pnl5_Panel1.ClientRectangle.Height / 2 + .Height - 5
            .Left = 5
            .Width = pnl5_Panel1.ClientRectangle.Width - .Left * 2
        End With
    End Sub

    ''' <summary>
    ''' The key list is as wide as one top button, and the name-result list takes the remaining
    ''' width to its right. Each list has its label above and its button below.
    ''' </summary>
    Private Sub pnl5_Panel2_Resize(sender As Object, e As EventArgs) Handles pnl5_Panel2.Resize
        With pnl5_pln2_Label1
            .Top = 5
            .Left = 5
            .Width = pnl5_Button1.Width
        End With
        With pnl5_pnl2_ListBox1
            .Top = pnl5_pln2_Label1.Top + pnl5_pln2_Label1.Height + 5
            .Left = 5
            .Width = pnl5_Button1.Width
            .Height = pnl5_Panel2.ClientRectangle.Height / 2
        End With
        With pnl5_pnl2_Button1
            .Top = pnl5_pnl2_ListBox1.Top + pnl5_pnl2_ListBox1.Height + 5
            .Left = 5
            .Width = pnl5_pnl2_ListBox1.Width
        End With
        With pnl5_pnl2_ListBox2
            .Top = pnl5_pnl2_ListBox1.Top
            .Left = pnl5_pnl2_ListBox1.Left + pnl5_pnl2_ListBox1.Width + 5
            .Width = pnl5_Panel2.ClientRectangle.Width - .Left - 5
            .Height = pnl5_pnl2_ListBox1.Height
        End With
        With pnl5_pln2_Label2
            .Top = pnl5_pln2_Label1.Top
            .Left = pnl5_pnl2_ListBox2.Left
            .Width = pnl5_pnl2_ListBox2.Width
        End With
        With pnl5_pnl2_Button2
            .Top = pnl5_pnl2_Button1.Top
            .Left = pnl5_pnl2_ListBox2.Left
            .Width = pnl5_pnl2_ListBox2.Width
        End With
    End Sub

    ''' <summary>
    ''' Finds file names that occur more than once in the selected letter's index file. With no key
    ''' selected, the path ends in \_file.txt, no file is read and only the placeholder is shown.
    ''' The controls stay disabled until the scan ends, because DoEvents would otherwise let a
    ''' second click start it again.
    ''' </summary>
    Private Sub pnl5_pnl2_Button1_Click(sender As Object, e As EventArgs) Handles pnl5_pnl2_Button1.Click
        Dim ch As String
        Dim ctr As Integer
        Dim ctr2 As Integer
        Dim file_id As Integer
        Dim filenames(0) As String
        Dim fn As String
        Dim fc As Integer
        pnl5_pnl2_Button1.Enabled = False
        pnl5_pnl2_Button2.Enabled = False
        pnl5_pnl2_ListBox1.Enabled = False
        pnl5_pnl2_ListBox2.Items.Clear()
        pnl5_Panel2.Visible = False
        pnl5_Panel1.Visible = True
        pnl5_pnl1_ProgressBar1.Style = ProgressBarStyle.Continuous
        pnl5_pnl1_ProgressBar1.Value = 0
        Application.DoEvents()
        file_id = FreeFile()
        If My.Computer.FileSystem.FileExists(treetemp & "\" & pnl5_pnl2_ListBox1.SelectedItem & "_file.txt") Then
            ' Index 0 stays empty and each line is stored at a new last index, so later loops skip
            ' empty entries.
            ReDim filenames(0)
            FileOpen(file_id, treetemp & "\" & pnl5_pnl2_ListBox1.SelectedItem & "_file.txt", OpenMode.Input, OpenAccess.Read)
            Dim bgmsg As String

            Do While Not (EOF(file_id))
                bgmsg = LineInput(file_id)
                ' Grows the array by one: a Count of 1 becomes an upper bound of 1, and the line
                ' goes into index 1.
                ReDim Preserve filenames(filenames.Count)
                filenames(filenames.Count - 1) = bgmsg
                Application.DoEvents()
            Loop
            FileClose(file_id)
        End If
        Try

            For ctr = 0 To filenames.Count - 1
                Application.DoEvents()
                If filenames(ctr) <> "" Then
                    ch = My.Computer.FileSystem.GetName(filenames(ctr))
                    Try
                        fc = 0
                        ' Skips a name that already has a result row. The row text after ">" is
                        ' trimmed and compared without regard to case.
                        For ctr2 = 0 To (pnl5_pnl2_ListBox2.Items.Count - 1)
                            fn = pnl5_pnl2_ListBox2.Items(ctr2)

                            If InStr(fn, ">", CompareMethod.Text) <> 0 Then
                                fn = Mid(fn, InStr(fn, ">", CompareMethod.Text) + Len(">"))
                            End If
                            If UCase(Trim(fn)) = UCase(Trim(ch)) Then
                                fc = 1
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                    If fc = 0 Then
                        Try
                            fc = 0
                            ' Counting starts at the current entry, and earlier occurrences have
                            ' already produced a row. For a.txt at indexes 2, 5 and 9, index 2
                            ' yields a count of 3 and indexes 5 and 9 are skipped.
                            For ctr2 = ctr To filenames.Count - 1
                                Application.DoEvents()
                                If filenames(ctr2) <> "" Then
                                    fn = My.Computer.FileSystem.GetName(filenames(ctr2))
                                    If UCase(ch) = UCase(fn) Then
                                        fc += 1
                                    End If
                                End If

                            Next
                        Catch ex As Exception

                        End Try
                        If fc > 1 Then
                            ' Zero-pads the count, so 3 becomes 0003 Files   >   a.txt. The ">" is
                            ' what the detail view splits on.
                            pnl5_pnl2_ListBox2.Items.Add(Format(fc, "0000") & " Files   >   " & ch)
                            Application.DoEvents()
                        End If
                    End If
                End If
                Try
                    ' The bar shows the share of entries done, for example 50 of 200 gives 25. An
                    ' out-of-range value is caught and skipped.
                    pnl5_pnl1_ProgressBar1.Value = (ctr / (filenames.Count) * 100)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try
        pnl5_pnl2_Button1.Enabled = True
        pnl5_pnl2_ListBox1.Enabled = True
        ' The placeholder has no ">" and matches no file name, so choosing it in the detail view
        ' lists nothing.
        If pnl5_pnl2_ListBox2.Items.Count = 0 Then
            pnl5_pnl2_ListBox2.Items.Add("No Matching Filenames found")
        End If
        pnl5_Panel2.Visible = True
        pnl5_Panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the selected empty folder in Explorer. Stored folders always end in a backslash, so
    ''' C:\Temp\Empty\ is passed as C:\Temp\Empty; any failure is ignored.
    ''' </summary>
    Private Sub pnl5_ListBox_emptyfolders_DoubleClick(sender As Object, e As EventArgs) Handles pnl5_ListBox_emptyfolders.DoubleClick
        Try
            Dim strfolder As String
            strfolder = CType(pnl5_ListBox_emptyfolders.SelectedItem, String)
            If Mid(strfolder, Len(strfolder), 1) = "\" Then
                strfolder = Mid(strfolder, 1, Len(strfolder) - 1)
            End If
            Process.Start("explorer", strfolder)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Passes the selected zero-length file to Process.Start, which opens it through the shell's
    ''' file association; errors are ignored.
    ''' </summary>
    Private Sub pnl5_ListBox_zerofiles_DoubleClick(sender As Object, e As EventArgs) Handles pnl5_ListBox_zerofiles.DoubleClick
        Try
            Dim strfolder As String
            strfolder = CType(pnl5_ListBox_zerofiles.SelectedItem, String)
            If Mid(strfolder, Len(strfolder), 1) = "\" Then
                strfolder = Mid(strfolder, 1, Len(strfolder) - 1)
            End If
            Process.Start(strfolder)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The detail button stays disabled until a name row is chosen, because the handler reads
    ''' SelectedItem.
    ''' </summary>
    Private Sub pnl5_pnl2_ListBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pnl5_pnl2_ListBox2.SelectedIndexChanged
        pnl5_pnl2_Button2.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds the detail table for one duplicated name. It collects every path with that name from
    ''' the letter's index file, records each file's length, and lists for each row the other rows
    ''' of equal length and those whose bytes are identical. Row numbers in columns 4 and 5 refer to
    ''' column 0 of other rows.
    ''' </summary>
    Private Sub pnl5_pnl2_Button2_Click(sender As Object, e As EventArgs) Handles pnl5_pnl2_Button2.Click
        Dim item As String = CType(pnl5_pnl2_ListBox2.SelectedItem, String)
        Dim bgmsg As String
        Dim tagged(0) As String
        Dim ctr As Integer
        Dim ctr2 As Integer
        Dim lv As System.Windows.Forms.ListViewItem
        Dim array_table(6) As String
        Dim shortname As String
        Dim origfilename As String
        Dim arrayline() As String
        pnl5_Panel2.Visible = False
        pnl5_Panel1.Visible = True
        Application.DoEvents()
        If InStr(item, ">", CompareMethod.Text) <> 0 Then
            ' Drops everything up to ">" and then trims, so 0003 Files   >   a.txt becomes a.txt.
            item = Mid(item, InStr(item, ">", CompareMethod.Text) + 1)
        End If
        item = Trim(item)
        Dim file_id As Integer = FreeFile()
        If My.Computer.FileSystem.FileExists(treetemp & "\" & pnl5_pnl2_ListBox1.SelectedItem & "_file.txt") Then
            ' As in the name scan, slot 0 of tagged stays empty and each matching path goes at a
            ' new last index.
            ReDim tagged(0)
            FileOpen(file_id, treetemp & "\" & pnl5_pnl2_ListBox1.SelectedItem & "_file.txt", OpenMode.Input, OpenAccess.Read)
            Do While Not (EOF(file_id))
                bgmsg = LineInput(file_id)
                If bgmsg <> "" Then
                    shortname = My.Computer.FileSystem.GetName(bgmsg)
                    If UCase(Trim(item)) = UCase(Trim(shortname)) Then
                        ReDim Preserve tagged(tagged.Count)
                        tagged(tagged.Count - 1) = bgmsg
                    End If
                End If
            Loop
            FileClose(file_id)
        End If
        Dim bytedata(,) As Object
        ' Row 0 matches the empty slot in tagged and stays unfilled. Columns hold the index, name,
        ' full path, length, equal-size rows and identical rows.
        ReDim bytedata(tagged.Count - 1, 6)
        For ctr = 0 To (tagged.Count - 1)
            If tagged(ctr) <> "" Then
                bytedata(ctr, 0) = ctr
                bytedata(ctr, 1) = My.Computer.FileSystem.GetName(tagged(ctr))
                bytedata(ctr, 2) = tagged(ctr)
                Try
                    ' A length that cannot be read leaves column 3 empty, and it converts to 0
                    ' below.
                    bytedata(ctr, 3) = My.Computer.FileSystem.GetFileInfo(tagged(ctr)).Length
                Catch ex As Exception
                End Try
            End If
        Next

        For ctr = 0 To (tagged.Count - 1)

            If tagged(ctr) <> "" Then
                Dim bytelen As Double = bytedata(ctr, 3)
                'Step through to find same byte count  FileLen 
                bgmsg = ""
                origfilename = ""
                ' Each pair is checked from both sides, so a match appears in both rows. If rows
                ' 1, 2 and 3 have the same size, row 1's size column becomes 2 - 3.
                For ctr2 = 0 To (tagged.Count - 1)
                    If tagged(ctr2) <> "" Then
                        If ctr2 <> ctr Then
                            If bytedata(ctr2, 3) = bytelen Then
                                bgmsg = bgmsg & ctr2 & " - "
                                Dim arrbyte1() As Byte
                                Dim arrbyte2() As Byte
                                Try
                                    ' Both files are read fully into memory for each same-size
                                    ' pair. The loop stops at the first differing byte, and an
                                    ' index error is treated as no match.
                                    arrbyte1 = My.Computer.FileSystem.ReadAllBytes(tagged(ctr))
                                    arrbyte2 = My.Computer.FileSystem.ReadAllBytes(tagged(ctr2))
                                    Dim ByteMatch As Boolean = True
                                    Dim idx#, UB%, lowbound%
                                    lowbound = LBound(arrbyte1)
                                    UB = UBound(arrbyte1)
                                    Try
                                        For idx = lowbound To UB
                                            If arrbyte1(idx) <> arrbyte2(idx) Then
                                                ByteMatch = False
                                                Exit For
                                            End If

                                        Next
                                    Catch ex As Exception
                                        ByteMatch = False
                                    End Try
                                    If ByteMatch Then
                                        origfilename = origfilename & ctr2 & " - "
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    End If
                Next
                ' Removes the trailing separator: 2 - 3 -  is trimmed to 2 - 3 -, then the last
                ' character is cut and the result trimmed again to 2 - 3.
                If bgmsg <> "" Then
                    bgmsg = Trim(bgmsg)
                    bgmsg = Mid(bgmsg, 1, Len(bgmsg) - 1)
                    bytedata(ctr, 4) = Trim(bgmsg)
                End If
                If origfilename <> "" Then
                    origfilename = Trim(origfilename)
                    origfilename = Mid(origfilename, 1, Len(origfilename) - 1)
                    bytedata(ctr, 5) = Trim(origfilename)
                End If
            End If

        Next

        pnl5_pnl3_ListView1.Items.Clear()
        For ctr = 0 To (tagged.Count - 1)

            ' Row 0 holds Nothing, which VB compares as equal to an empty string, so only rows
            ' with a path become ListView items.
            If bytedata(ctr, 2) <> "" Then
                array_table(0) = CType(bytedata(ctr, 0), String)
                array_table(1) = CType(bytedata(ctr, 1), String)
                array_table(2) = CType(bytedata(ctr, 2), String)
                array_table(3) = bytedata(ctr, 3)
                array_table(4) = bytedata(ctr, 4)
                array_table(5) = bytedata(ctr, 5)
                lv = New System.Windows.Forms.ListViewItem(array_table)
                pnl5_pnl3_ListView1.Items.Add(lv)
            End If
        Next

        pnl5_Panel1.Visible = False
        pnl5_Panel3.Visible = True
    End Sub


    ''' <summary>
    ''' The table fills the panel above a Back button as wide as one top button.
    ''' </summary>
    Private Sub pnl5_Panel3_Resize(sender As Object, e As EventArgs) Handles pnl5_Panel3.Resize
        With pnl5_pnl3_ListView1
            .Top = 0
            .Left = 0
            .Width = pnl5_Panel3.ClientRectangle.Width - .Left * 2
            .Height = pnl5_Panel3.ClientRectangle.Height - pnl5_pnl3_Button1.Height - 5
        End With

        With pnl5_pnl3_Button1
            .Top = pnl5_pnl3_ListView1.Top + pnl5_pnl3_ListView1.Height + 5
            .Left = 0
            .Width = pnl5_Button1.Width
        End With

    End Sub

    ''' <summary>
    ''' Returns from the detail table to the name list; that list's contents are kept.
    ''' </summary>
    Private Sub pnl5_pnl3_Button1_Click(sender As Object, e As EventArgs) Handles pnl5_pnl3_Button1.Click
        pnl5_Panel2.Visible = True
        pnl5_Panel3.Visible = False
    End Sub

    ''' <summary>
    ''' Scans the folder queue on the worker thread. It empties or creates treetemp, then runs
    ''' passes over lb until no new folders remain. Each folder first has its subfolders enqueued,
    ''' then has its files counted and logged, and is recorded as empty if neither was found. If the
    ''' temporary folder cannot be created, it shows an error and returns at once.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim currentfile As String
        Dim ctr As Integer
        Dim netfs As Double = 0
        Dim ctr2 As Integer
        Dim filesizestr As String
        Dim filesizenum As Double = 0

        Dim file_id As Integer
        Dim alphachar As Boolean
        Dim writefile As Boolean
        ' Old result files are deleted because every match below is appended, and leftovers would
        ' mix earlier runs into the results.
        If My.Computer.FileSystem.DirectoryExists(treetemp) Then
            Try
                Dim tfiles = My.Computer.FileSystem.GetFiles(treetemp)
                For ctr = 0 To tfiles.Count - 1
                    My.Computer.FileSystem.DeleteFile(tfiles(ctr))
                Next
            Catch ex As Exception

            End Try
        Else
            Try
                My.Computer.FileSystem.CreateDirectory(treetemp)
            Catch ex As Exception
                MsgBox("Unable to create temporary folder. Unable to complete task", MsgBoxStyle.Critical)
                Exit Sub
            End Try
        End If


        ' Each pass covers the entries present when it starts; folders added during a pass are
        ' picked up by the next. With 2 roots holding 5 subfolders, pass one visits 0 to 1, and
        ' the next pass visits 2 to 6.
        Do
            ctr2 = (lb.Items.Count - 1)
            For ctr = currentposition To ctr2
                currentfolder = lb.Items(ctr)
                If currentfolder = "" Then
                    Continue For
                End If
                bgmsg5 = currentfolder
                BackgroundWorker1.ReportProgress(-5)
                Application.DoEvents()
                ' Adds a trailing backslash so that Dir and string joins below see one form;
                ' C:\Data becomes C:\Data\.
                If Mid(currentfolder, Len(currentfolder), 1) = "\" Then
                Else
                    currentfolder = currentfolder & "\"
                End If


                'Begin Loop Through Folders
                alphachar = False
                ' The Directory attribute makes Dir return folders as well as files;
                ' DirectoryExists then keeps only folders for the queue. alphachar becomes True as
                ' soon as Dir returns any entry.
                currentfile = Dir(currentfolder, FileAttribute.Directory)
                bgmsg5 = currentfolder & currentfile
                BackgroundWorker1.ReportProgress(-5)
                Application.DoEvents()
                Do While currentfile <> ""
                    alphachar = True

                    If My.Computer.FileSystem.DirectoryExists(currentfolder & currentfile) Then
                        ' Enqueuing the path makes a later pass scan it. The -1 report also adds
                        ' it to the visible list if it is not already there.
                        lb.Items.Add(currentfolder & currentfile)
                        bgmsg1 = currentfolder & currentfile
                        BackgroundWorker1.ReportProgress(-1, bgmsg1)
                        bgmsg2 = "Searched Folder Count " & ctr & " of " & lb.Items.Count
                        BackgroundWorker1.ReportProgress(-2)
                        If lb.Items.Count > 0 Then
                            ' The percent is the queue position over the queue's current size. For
                            ' example, ctr 3 of 12 entries gives 25; it can go down as the queue
                            ' grows.
                            BackgroundWorker1.ReportProgress((Int((ctr / lb.Items.Count * 100))))
                        Else

                        End If

                    End If
                    ' Calling Dir with no arguments continues the current listing. The file
                    ' listing below starts a new one with Dir, so this folder listing must be
                    ' finished first.
                    currentfile = Dir()
                    bgmsg5 = currentfolder & currentfile
                    BackgroundWorker1.ReportProgress(-5)
                    Application.DoEvents()
                    ' Saves the position, reports -10 to enable Results, then waits. It returns if
                    ' exitsearch is set, or carries on with the same listing once Resume clears
                    ' stoprun.
                    If stoprun Then
                        bgmsg2 = "Run Stopped. Current Searched Folder Count " & ctr & " Of " & lb.Items.Count
                        BackgroundWorker1.ReportProgress(-2)
                        If lb.Items.Count > 0 Then
                            BackgroundWorker1.ReportProgress((Int((ctr / lb.Items.Count * 100))))
                        Else

                        End If
                        currentposition = ctr
                        BackgroundWorker1.ReportProgress(-10)

                        Do
                            If exitsearch Then
                                Exit Sub
                            End If
                            Application.DoEvents()
                        Loop While stoprun


                    End If
                Loop
                ' writefile records whether the file listing below returned any entry that is not
                ' a folder.
                writefile = False

                'Processing files in folder. Exclude any folders found
                currentfile = Dir(currentfolder & "*.*", vbNormal)
                Do While currentfile <> ""

                    If My.Computer.FileSystem.DirectoryExists(currentfolder & currentfile) Then
                    Else
                        writefile = True
                        Try
                            currentfilecount += 1
                            Dim finfo As System.IO.FileInfo
                            finfo = My.Computer.FileSystem.GetFileInfo(currentfolder & currentfile)
                            ' Turns the running total into one unit string, dividing by 1024 only
                            ' while the value is above 1024. For example, 5,242,880 bytes gives
                            ' 5120 KB and then 5.00 MB, while exactly 1024 bytes stays 1024.00
                            ' Bytes.
                            filesize += finfo.Length
                            filesizestr = " Bytes"
                            filesizenum = filesize
                            If filesizenum > 1024 Then
                                filesizenum = filesizenum / 1024
                                filesizestr = " KB"
                            End If
                            If filesizenum > 1024 Then
                                filesizenum = filesizenum / 1024
                                filesizestr = " MB"
                            End If
                            If filesizenum > 1024 Then
                                filesizenum = filesizenum / 1024
                                filesizestr = " GB"
                            End If
                            If filesizenum > 1024 Then
                                filesizenum = filesizenum / 1024
                                filesizestr = " TB"
                            End If

                            filesizestr = Format(filesizenum, "0.00") & filesizestr


                            ' Every zero-length file is counted, but its full path is written to
                            ' zerofile.txt only if that option was chosen. The file is created on
                            ' first use and appended to afterwards.
                            If finfo.Length = 0 Then
                                currentzerofiles += 1
                                If chk_zerofiles Then
                                    If My.Computer.FileSystem.FileExists(treetemp & "\zerofile.txt") Then
                                        file_id = FreeFile()
                                        FileOpen(file_id, treetemp & "\zerofile.txt", OpenMode.Append, OpenAccess.Write)

                                        PrintLine(file_id, finfo.FullName)
                                        FileClose(file_id)
                                    Else
                                        file_id = FreeFile()
                                        FileOpen(file_id, treetemp & "\zerofile.txt", OpenMode.Output, OpenAccess.Write)
                                        PrintLine(file_id, finfo.FullName)
                                        FileClose(file_id)
                                    End If
                                End If
                            End If
                            If chk_duplicate Then
                                ' Groups files by the uppercased first character of their names,
                                ' so report.doc goes to R_file.txt. The duplicate views read these
                                ' files back by that letter.
                                Dim indexfile As String = UCase(Mid(finfo.Name, 1, 1)) & "_file.txt"
                                If My.Computer.FileSystem.FileExists(treetemp & "\" & indexfile) Then
                                    file_id = FreeFile()
                                    FileOpen(file_id, treetemp & "\" & indexfile, OpenMode.Append, OpenAccess.Write)

                                    PrintLine(file_id, finfo.FullName)
                                    FileClose(file_id)
                                Else
                                    file_id = FreeFile()
                                    FileOpen(file_id, treetemp & "\" & indexfile, OpenMode.Output, OpenAccess.Write)
                                    PrintLine(file_id, finfo.FullName)
                                    FileClose(file_id)
                                End If
                            End If

                            ' Pushes every status line after each file. The codes -2, -3, -4, -6
                            ' and -7 route bgmsg2, bgmsg3, bgmsg4, bgmsg6 and bgmsg7 to their
                            ' labels.
                            bgmsg2 = "Searched Folder Count " & ctr & " Of " & lb.Items.Count
                            BackgroundWorker1.ReportProgress(-2)
                            bgmsg3 = "File Count " & currentfilecount
                            BackgroundWorker1.ReportProgress(-3)
                            bgmsg4 = "File Size  " & filesizestr
                            BackgroundWorker1.ReportProgress(-4)
                            bgmsg6 = "Empty File Count  " & currentzerofiles
                            BackgroundWorker1.ReportProgress(-6)
                            bgmsg7 = "Empty Folder Count  " & currentemptyfolders
                            BackgroundWorker1.ReportProgress(-7)
                            If lb.Items.Count > 0 Then
                                BackgroundWorker1.ReportProgress((Int((ctr / lb.Items.Count * 100))))
                            Else

                            End If
                        Catch ex As Exception

                        End Try


                    End If




                    currentfile = Dir()
                    bgmsg5 = currentfolder & currentfile
                    BackgroundWorker1.ReportProgress(-5)
                    ' Same pause handling as in the folder listing. On resume, the file listing
                    ' continues from the next entry.
                    If stoprun Then
                        bgmsg2 = "Run Stopped. Current Searched Folder Count " & ctr & " Of " & pnl4_ListBox1.Items.Count
                        BackgroundWorker1.ReportProgress(-2)
                        If lb.Items.Count > 0 Then
                            BackgroundWorker1.ReportProgress((Int((ctr / lb.Items.Count * 100))))
                        Else

                        End If
                        currentposition = ctr
                        BackgroundWorker1.ReportProgress(-10)
                        Do
                            If exitsearch Then
                                Exit Sub
                            End If
                            Application.DoEvents()
                        Loop While stoprun


                    End If
                    Application.DoEvents()
                Loop
                ' A folder counts as empty only when neither listing returned an entry.
                ' GetDirectories and GetFiles then confirm that both counts are zero before it is
                ' counted.
                If alphachar = False Then
                    If writefile Then
                    Else
                        Try
                            Dim sfolders As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
                            Dim sfiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
                            sfolders = My.Computer.FileSystem.GetDirectories(currentfolder)
                            sfiles = My.Computer.FileSystem.GetFiles(currentfolder)
                            If sfolders.Count = 0 Then
                                If sfiles.Count = 0 Then
                                    currentemptyfolders += 1
                                    ' Refreshes label 5 from bgmsg5, which still holds the last
                                    ' path the listing reported.
                                    BackgroundWorker1.ReportProgress(-5)
                                    ' chk_zerofolders holds "Find Empty Folders" as chosen when the search started.
                                    If chk_zerofolders Then
                                        If My.Computer.FileSystem.FileExists(treetemp & "\zerofolder.txt") Then
                                            file_id = FreeFile()
                                            FileOpen(file_id, treetemp & "\zerofolder.txt", OpenMode.Append, OpenAccess.Write)

                                            PrintLine(file_id, currentfolder)
                                            FileClose(file_id)
                                        Else
                                            file_id = FreeFile()
                                            FileOpen(file_id, treetemp & "\zerofolder.txt", OpenMode.Output, OpenAccess.Write)
                                            PrintLine(file_id, currentfolder)
                                            FileClose(file_id)
                                        End If
                                    End If

                                End If

                            End If
                        Catch ex As Exception

                        End Try

                    End If
                End If
            Next
            ' After the For loop, ctr is one past the last visited index. If lb grew during the
            ' pass, the next pass starts there.
            currentposition = ctr
            If lb.Items.Count > currentposition Then
                Continue Do
            Else
                ' At this point ctr equals the queue size, so the percent below works out to 100.
                ' The Else branch reports 100 directly when the queue is empty.
                bgmsg2 = "Run Finished. Searched Folder Count " & ctr & " Of " & lb.Items.Count
                BackgroundWorker1.ReportProgress(-2)
                If lb.Items.Count > 0 Then
                    BackgroundWorker1.ReportProgress((Int((ctr / lb.Items.Count * 100))))
                Else
                    BackgroundWorker1.ReportProgress(100)
                End If
                Exit Do


            End If
        Loop

    End Sub


    ''' <summary>
    ''' Runs on the UI thread and decodes the worker's reports. Code -1 adds a folder to the list if
    ''' it is new, -2 to -7 copy the matching bgmsg into its label, and -10 enables Results. Any
    ''' other value is a percentage for the bar; an out-of-range value raises an exception, which is
    ''' caught and ignored.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Dim ctr As Integer
        Dim exists As Boolean
        Select Case e.ProgressPercentage
            Case -1
                exists = False
                For ctr = 0 To pnl4_ListBox1.Items.Count - 1
                    ' A linear search for an exact match, so each folder appears once in the
                    ' visible list even if it is reported more than once.
                    If pnl4_ListBox1.Items(ctr) = e.UserState Then
                        exists = True
                    End If
                Next
                If exists = False Then
                    pnl4_ListBox1.Items.Add(e.UserState)
                End If
            Case -2
                pnl4_Label2.Text = bgmsg2
            Case -3
                pnl4_Label3.Text = bgmsg3
            Case -4
                pnl4_Label4.Text = bgmsg4
            Case -5
                pnl4_Label5.Text = bgmsg5
            Case -6
                pnl4_Label6.Text = bgmsg6
            Case -7
                pnl4_Label7.Text = bgmsg7
            Case -10
                pnl4_Button3.Enabled = True
                pnl4_Button3.Select()
            Case Else
                Try
                    With (pnl4_ProgressBar1)
                        .Style = ProgressBarStyle.Continuous
                        .Value = e.ProgressPercentage
                    End With
                Catch ex As Exception
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Runs whenever DoWork returns, whether the scan finished, was left from a pause, or stopped
    ''' because treetemp could not be created. Stop is disabled, and Back and Results are enabled.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        pnl4_Button1.Enabled = False
        pnl4_Button2.Enabled = True
        pnl4_Button3.Enabled = True
        pnl4_Button3.Select()
        pnl4_ProgressBar1.Style = ProgressBarStyle.Blocks
        pnl4_ProgressBar1.Value = 0

    End Sub

    ''' <summary>
    ''' Sets both flags so a paused worker leaves its wait loop. CancelAsync only sets a
    ''' cancellation request; DoWork here stops through exitsearch.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        stoprun = True
        exitsearch = True
        If BackgroundWorker1.IsBusy Then
            BackgroundWorker1.CancelAsync()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the result files and clears the registry value that Form1_Load set. Unlike the load,
    ''' this registry write is not wrapped in Try.
    ''' </summary>
    Private Sub Form6_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If My.Computer.FileSystem.DirectoryExists(treetemp) Then
            Try
                Dim tfiles = My.Computer.FileSystem.GetFiles(treetemp)
                For ctr = 0 To tfiles.Count - 1
                    My.Computer.FileSystem.DeleteFile(tfiles(ctr))
                Next
            Catch ex As Exception

            End Try
        End If
        My.Computer.Registry.SetValue(acdb_registry_path & "\loaded", "searcher", False)

    End Sub
End Class
