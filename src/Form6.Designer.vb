<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form6))
        Me.pnl4_Label3 = New System.Windows.Forms.Label()
        Me.pnl4_Button3 = New System.Windows.Forms.Button()
        Me.pnl4_ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.pnl4_Button2 = New System.Windows.Forms.Button()
        Me.pnl4_TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.pnl5_Panel3 = New System.Windows.Forms.Panel()
        Me.pnl5_pnl3_Button1 = New System.Windows.Forms.Button()
        Me.pnl5_pnl3_ListView1 = New System.Windows.Forms.ListView()
        Me.ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FilePath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FileLen = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Matches = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ByteMatch = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnl5_Panel2 = New System.Windows.Forms.Panel()
        Me.pnl5_pln2_Label2 = New System.Windows.Forms.Label()
        Me.pnl5_pnl2_Button2 = New System.Windows.Forms.Button()
        Me.pnl5_pnl2_ListBox2 = New System.Windows.Forms.ListBox()
        Me.pnl5_pnl2_Button1 = New System.Windows.Forms.Button()
        Me.pnl5_pln2_Label1 = New System.Windows.Forms.Label()
        Me.pnl5_pnl2_ListBox1 = New System.Windows.Forms.ListBox()
        Me.pnl5_Label1 = New System.Windows.Forms.Label()
        Me.pnl5_Panel1 = New System.Windows.Forms.Panel()
        Me.pnl5_pnl1_ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.pnl5_pnl1_Label1 = New System.Windows.Forms.Label()
        Me.pnl5_ListBox_zerofiles = New System.Windows.Forms.ListBox()
        Me.pnl5_ListBox_emptyfolders = New System.Windows.Forms.ListBox()
        Me.pnl5_Button4 = New System.Windows.Forms.Button()
        Me.pnl5_Button3 = New System.Windows.Forms.Button()
        Me.pnl5_Button2 = New System.Windows.Forms.Button()
        Me.pnl5_Button1 = New System.Windows.Forms.Button()
        Me.pnl4_Label7 = New System.Windows.Forms.Label()
        Me.pnl4_Label2 = New System.Windows.Forms.Label()
        Me.pnl4_Label6 = New System.Windows.Forms.Label()
        Me.pnl4_ListBox1 = New System.Windows.Forms.ListBox()
        Me.pnl4_Button1 = New System.Windows.Forms.Button()
        Me.pnl1_CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.pnl1_Label1 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.pnl1_Button2 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnl1_Button1 = New System.Windows.Forms.Button()
        Me.pnl1_Label2 = New System.Windows.Forms.Label()
        Me.pnl1_ListBox2 = New System.Windows.Forms.ListBox()
        Me.pnl1_Button3 = New System.Windows.Forms.Button()
        Me.pnl1_TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnl2_TextBox2 = New System.Windows.Forms.TextBox()
        Me.pnl2_Label1 = New System.Windows.Forms.Label()
        Me.pnl2_Button3 = New System.Windows.Forms.Button()
        Me.pnl2_Button2 = New System.Windows.Forms.Button()
        Me.pnl2_TextBox1 = New System.Windows.Forms.TextBox()
        Me.pnl2_Label3 = New System.Windows.Forms.Label()
        Me.pnl2_CheckedListBox2 = New System.Windows.Forms.CheckedListBox()
        Me.pnl4_Label4 = New System.Windows.Forms.Label()
        Me.pnl4_Label5 = New System.Windows.Forms.Label()
        Me.pnl4_Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pnl3_TextBox3 = New System.Windows.Forms.TextBox()
        Me.pnl3_TextBox2 = New System.Windows.Forms.TextBox()
        Me.pnl3_Label1 = New System.Windows.Forms.Label()
        Me.pnl3_Label3 = New System.Windows.Forms.Label()
        Me.pnl3_Button3 = New System.Windows.Forms.Button()
        Me.pnl3_Button2 = New System.Windows.Forms.Button()
        Me.pnl3_TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Panel5.SuspendLayout()
        Me.pnl5_Panel3.SuspendLayout()
        Me.pnl5_Panel2.SuspendLayout()
        Me.pnl5_Panel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnl4_Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl4_Label3
        '
        Me.pnl4_Label3.AutoEllipsis = True
        Me.pnl4_Label3.Location = New System.Drawing.Point(6, 31)
        Me.pnl4_Label3.Name = "pnl4_Label3"
        Me.pnl4_Label3.Size = New System.Drawing.Size(100, 23)
        Me.pnl4_Label3.TabIndex = 9
        Me.pnl4_Label3.Text = "File Count"
        '
        'pnl4_Button3
        '
        Me.pnl4_Button3.AutoEllipsis = True
        Me.pnl4_Button3.Location = New System.Drawing.Point(159, 313)
        Me.pnl4_Button3.Name = "pnl4_Button3"
        Me.pnl4_Button3.Size = New System.Drawing.Size(117, 23)
        Me.pnl4_Button3.TabIndex = 12
        Me.pnl4_Button3.Text = "Next"
        Me.pnl4_Button3.UseVisualStyleBackColor = True
        '
        'pnl4_ProgressBar1
        '
        Me.pnl4_ProgressBar1.Location = New System.Drawing.Point(159, 283)
        Me.pnl4_ProgressBar1.Name = "pnl4_ProgressBar1"
        Me.pnl4_ProgressBar1.Size = New System.Drawing.Size(363, 23)
        Me.pnl4_ProgressBar1.Step = 1
        Me.pnl4_ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pnl4_ProgressBar1.TabIndex = 8
        '
        'pnl4_Button2
        '
        Me.pnl4_Button2.AutoEllipsis = True
        Me.pnl4_Button2.Location = New System.Drawing.Point(282, 313)
        Me.pnl4_Button2.Name = "pnl4_Button2"
        Me.pnl4_Button2.Size = New System.Drawing.Size(117, 23)
        Me.pnl4_Button2.TabIndex = 7
        Me.pnl4_Button2.Text = "Return to Start Page"
        Me.pnl4_Button2.UseVisualStyleBackColor = True
        '
        'pnl4_TextBox1
        '
        Me.pnl4_TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnl4_TextBox1.Location = New System.Drawing.Point(3, 3)
        Me.pnl4_TextBox1.Multiline = True
        Me.pnl4_TextBox1.Name = "pnl4_TextBox1"
        Me.pnl4_TextBox1.ReadOnly = True
        Me.pnl4_TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.pnl4_TextBox1.Size = New System.Drawing.Size(536, 75)
        Me.pnl4_TextBox1.TabIndex = 6
        Me.pnl4_TextBox1.Text = resources.GetString("pnl4_TextBox1.Text")
        '
        'Panel5
        '
        Me.Panel5.AutoScroll = True
        Me.Panel5.Controls.Add(Me.pnl5_Panel3)
        Me.Panel5.Controls.Add(Me.pnl5_Panel2)
        Me.Panel5.Controls.Add(Me.pnl5_Label1)
        Me.Panel5.Controls.Add(Me.pnl5_Panel1)
        Me.Panel5.Controls.Add(Me.pnl5_ListBox_zerofiles)
        Me.Panel5.Controls.Add(Me.pnl5_ListBox_emptyfolders)
        Me.Panel5.Controls.Add(Me.pnl5_Button4)
        Me.Panel5.Controls.Add(Me.pnl5_Button3)
        Me.Panel5.Controls.Add(Me.pnl5_Button2)
        Me.Panel5.Controls.Add(Me.pnl5_Button1)
        Me.Panel5.Location = New System.Drawing.Point(264, 14)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(555, 390)
        Me.Panel5.TabIndex = 18
        '
        'pnl5_Panel3
        '
        Me.pnl5_Panel3.Controls.Add(Me.pnl5_pnl3_Button1)
        Me.pnl5_Panel3.Controls.Add(Me.pnl5_pnl3_ListView1)
        Me.pnl5_Panel3.Location = New System.Drawing.Point(157, 56)
        Me.pnl5_Panel3.Name = "pnl5_Panel3"
        Me.pnl5_Panel3.Size = New System.Drawing.Size(396, 289)
        Me.pnl5_Panel3.TabIndex = 14
        '
        'pnl5_pnl3_Button1
        '
        Me.pnl5_pnl3_Button1.Location = New System.Drawing.Point(53, 191)
        Me.pnl5_pnl3_Button1.Name = "pnl5_pnl3_Button1"
        Me.pnl5_pnl3_Button1.Size = New System.Drawing.Size(75, 23)
        Me.pnl5_pnl3_Button1.TabIndex = 1
        Me.pnl5_pnl3_Button1.Text = "Back"
        Me.pnl5_pnl3_Button1.UseVisualStyleBackColor = True
        '
        'pnl5_pnl3_ListView1
        '
        Me.pnl5_pnl3_ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ID, Me.FileName, Me.FilePath, Me.FileLen, Me.Matches, Me.ByteMatch})
        Me.pnl5_pnl3_ListView1.FullRowSelect = True
        Me.pnl5_pnl3_ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.pnl5_pnl3_ListView1.HideSelection = False
        Me.pnl5_pnl3_ListView1.Location = New System.Drawing.Point(0, 0)
        Me.pnl5_pnl3_ListView1.MultiSelect = False
        Me.pnl5_pnl3_ListView1.Name = "pnl5_pnl3_ListView1"
        Me.pnl5_pnl3_ListView1.Size = New System.Drawing.Size(214, 127)
        Me.pnl5_pnl3_ListView1.TabIndex = 0
        Me.pnl5_pnl3_ListView1.UseCompatibleStateImageBehavior = False
        Me.pnl5_pnl3_ListView1.View = System.Windows.Forms.View.Details
        '
        'ID
        '
        Me.ID.Text = "ID"
        Me.ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ID.Width = 40
        '
        'FileName
        '
        Me.FileName.Text = "File Name"
        Me.FileName.Width = 120
        '
        'FilePath
        '
        Me.FilePath.Text = "File Path"
        Me.FilePath.Width = 120
        '
        'FileLen
        '
        Me.FileLen.Text = "File Size in Bytes"
        Me.FileLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FileLen.Width = 120
        '
        'Matches
        '
        Me.Matches.Text = "Matches File Length At ID"
        Me.Matches.Width = 200
        '
        'ByteMatch
        '
        Me.ByteMatch.Text = "Matches Byte Wise At ID"
        Me.ByteMatch.Width = 200
        '
        'pnl5_Panel2
        '
        Me.pnl5_Panel2.AutoScroll = True
        Me.pnl5_Panel2.Controls.Add(Me.pnl5_pln2_Label2)
        Me.pnl5_Panel2.Controls.Add(Me.pnl5_pnl2_Button2)
        Me.pnl5_Panel2.Controls.Add(Me.pnl5_pnl2_ListBox2)
        Me.pnl5_Panel2.Controls.Add(Me.pnl5_pnl2_Button1)
        Me.pnl5_Panel2.Controls.Add(Me.pnl5_pln2_Label1)
        Me.pnl5_Panel2.Controls.Add(Me.pnl5_pnl2_ListBox1)
        Me.pnl5_Panel2.Location = New System.Drawing.Point(15, 220)
        Me.pnl5_Panel2.Name = "pnl5_Panel2"
        Me.pnl5_Panel2.Size = New System.Drawing.Size(120, 48)
        Me.pnl5_Panel2.TabIndex = 13
        '
        'pnl5_pln2_Label2
        '
        Me.pnl5_pln2_Label2.AutoEllipsis = True
        Me.pnl5_pln2_Label2.Location = New System.Drawing.Point(13, 33)
        Me.pnl5_pln2_Label2.Name = "pnl5_pln2_Label2"
        Me.pnl5_pln2_Label2.Size = New System.Drawing.Size(100, 23)
        Me.pnl5_pln2_Label2.TabIndex = 7
        Me.pnl5_pln2_Label2.Text = "Select an Item and click [Compare]"
        '
        'pnl5_pnl2_Button2
        '
        Me.pnl5_pnl2_Button2.Location = New System.Drawing.Point(84, 131)
        Me.pnl5_pnl2_Button2.Name = "pnl5_pnl2_Button2"
        Me.pnl5_pnl2_Button2.Size = New System.Drawing.Size(75, 23)
        Me.pnl5_pnl2_Button2.TabIndex = 6
        Me.pnl5_pnl2_Button2.Text = "Compare"
        Me.pnl5_pnl2_Button2.UseVisualStyleBackColor = True
        '
        'pnl5_pnl2_ListBox2
        '
        Me.pnl5_pnl2_ListBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl5_pnl2_ListBox2.FormattingEnabled = True
        Me.pnl5_pnl2_ListBox2.ItemHeight = 16
        Me.pnl5_pnl2_ListBox2.Location = New System.Drawing.Point(3, 168)
        Me.pnl5_pnl2_ListBox2.Name = "pnl5_pnl2_ListBox2"
        Me.pnl5_pnl2_ListBox2.Size = New System.Drawing.Size(126, 84)
        Me.pnl5_pnl2_ListBox2.TabIndex = 5
        '
        'pnl5_pnl2_Button1
        '
        Me.pnl5_pnl2_Button1.Location = New System.Drawing.Point(3, 131)
        Me.pnl5_pnl2_Button1.Name = "pnl5_pnl2_Button1"
        Me.pnl5_pnl2_Button1.Size = New System.Drawing.Size(75, 23)
        Me.pnl5_pnl2_Button1.TabIndex = 2
        Me.pnl5_pnl2_Button1.Text = "Search"
        Me.pnl5_pnl2_Button1.UseVisualStyleBackColor = True
        '
        'pnl5_pln2_Label1
        '
        Me.pnl5_pln2_Label1.AutoEllipsis = True
        Me.pnl5_pln2_Label1.Location = New System.Drawing.Point(13, 10)
        Me.pnl5_pln2_Label1.Name = "pnl5_pln2_Label1"
        Me.pnl5_pln2_Label1.Size = New System.Drawing.Size(100, 23)
        Me.pnl5_pln2_Label1.TabIndex = 1
        Me.pnl5_pln2_Label1.Text = "Select begining character of the filename to compare"
        '
        'pnl5_pnl2_ListBox1
        '
        Me.pnl5_pnl2_ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl5_pnl2_ListBox1.FormattingEnabled = True
        Me.pnl5_pnl2_ListBox1.ItemHeight = 16
        Me.pnl5_pnl2_ListBox1.Location = New System.Drawing.Point(3, 68)
        Me.pnl5_pnl2_ListBox1.Name = "pnl5_pnl2_ListBox1"
        Me.pnl5_pnl2_ListBox1.Size = New System.Drawing.Size(126, 52)
        Me.pnl5_pnl2_ListBox1.TabIndex = 0
        '
        'pnl5_Label1
        '
        Me.pnl5_Label1.AutoEllipsis = True
        Me.pnl5_Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl5_Label1.Location = New System.Drawing.Point(12, 39)
        Me.pnl5_Label1.Name = "pnl5_Label1"
        Me.pnl5_Label1.Size = New System.Drawing.Size(100, 27)
        Me.pnl5_Label1.TabIndex = 12
        Me.pnl5_Label1.Text = "Displaying "
        '
        'pnl5_Panel1
        '
        Me.pnl5_Panel1.Controls.Add(Me.pnl5_pnl1_ProgressBar1)
        Me.pnl5_Panel1.Controls.Add(Me.pnl5_pnl1_Label1)
        Me.pnl5_Panel1.Location = New System.Drawing.Point(15, 292)
        Me.pnl5_Panel1.Name = "pnl5_Panel1"
        Me.pnl5_Panel1.Size = New System.Drawing.Size(120, 48)
        Me.pnl5_Panel1.TabIndex = 11
        '
        'pnl5_pnl1_ProgressBar1
        '
        Me.pnl5_pnl1_ProgressBar1.Location = New System.Drawing.Point(29, 84)
        Me.pnl5_pnl1_ProgressBar1.Name = "pnl5_pnl1_ProgressBar1"
        Me.pnl5_pnl1_ProgressBar1.Size = New System.Drawing.Size(100, 23)
        Me.pnl5_pnl1_ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pnl5_pnl1_ProgressBar1.TabIndex = 1
        '
        'pnl5_pnl1_Label1
        '
        Me.pnl5_pnl1_Label1.AutoEllipsis = True
        Me.pnl5_pnl1_Label1.Location = New System.Drawing.Point(26, 13)
        Me.pnl5_pnl1_Label1.Name = "pnl5_pnl1_Label1"
        Me.pnl5_pnl1_Label1.Size = New System.Drawing.Size(168, 13)
        Me.pnl5_pnl1_Label1.TabIndex = 0
        Me.pnl5_pnl1_Label1.Text = "LOADING DATA PLEASE WAIT.."
        '
        'pnl5_ListBox_zerofiles
        '
        Me.pnl5_ListBox_zerofiles.FormattingEnabled = True
        Me.pnl5_ListBox_zerofiles.HorizontalScrollbar = True
        Me.pnl5_ListBox_zerofiles.Location = New System.Drawing.Point(15, 150)
        Me.pnl5_ListBox_zerofiles.Name = "pnl5_ListBox_zerofiles"
        Me.pnl5_ListBox_zerofiles.Size = New System.Drawing.Size(120, 43)
        Me.pnl5_ListBox_zerofiles.TabIndex = 10
        '
        'pnl5_ListBox_emptyfolders
        '
        Me.pnl5_ListBox_emptyfolders.FormattingEnabled = True
        Me.pnl5_ListBox_emptyfolders.HorizontalScrollbar = True
        Me.pnl5_ListBox_emptyfolders.Location = New System.Drawing.Point(15, 93)
        Me.pnl5_ListBox_emptyfolders.Name = "pnl5_ListBox_emptyfolders"
        Me.pnl5_ListBox_emptyfolders.Size = New System.Drawing.Size(120, 43)
        Me.pnl5_ListBox_emptyfolders.TabIndex = 9
        '
        'pnl5_Button4
        '
        Me.pnl5_Button4.AutoEllipsis = True
        Me.pnl5_Button4.Location = New System.Drawing.Point(421, 3)
        Me.pnl5_Button4.Name = "pnl5_Button4"
        Me.pnl5_Button4.Size = New System.Drawing.Size(132, 23)
        Me.pnl5_Button4.TabIndex = 8
        Me.pnl5_Button4.Text = "Return to Start Page"
        Me.pnl5_Button4.UseVisualStyleBackColor = True
        '
        'pnl5_Button3
        '
        Me.pnl5_Button3.AutoEllipsis = True
        Me.pnl5_Button3.Location = New System.Drawing.Point(283, 3)
        Me.pnl5_Button3.Name = "pnl5_Button3"
        Me.pnl5_Button3.Size = New System.Drawing.Size(132, 23)
        Me.pnl5_Button3.TabIndex = 2
        Me.pnl5_Button3.Text = "Duplicated Files"
        Me.pnl5_Button3.UseVisualStyleBackColor = True
        '
        'pnl5_Button2
        '
        Me.pnl5_Button2.AutoEllipsis = True
        Me.pnl5_Button2.Location = New System.Drawing.Point(141, 3)
        Me.pnl5_Button2.Name = "pnl5_Button2"
        Me.pnl5_Button2.Size = New System.Drawing.Size(132, 23)
        Me.pnl5_Button2.TabIndex = 1
        Me.pnl5_Button2.Text = "Zero Length Files"
        Me.pnl5_Button2.UseVisualStyleBackColor = True
        '
        'pnl5_Button1
        '
        Me.pnl5_Button1.AutoEllipsis = True
        Me.pnl5_Button1.Location = New System.Drawing.Point(3, 3)
        Me.pnl5_Button1.Name = "pnl5_Button1"
        Me.pnl5_Button1.Size = New System.Drawing.Size(132, 23)
        Me.pnl5_Button1.TabIndex = 0
        Me.pnl5_Button1.Text = "Empty Folders"
        Me.pnl5_Button1.UseVisualStyleBackColor = True
        '
        'pnl4_Label7
        '
        Me.pnl4_Label7.AutoEllipsis = True
        Me.pnl4_Label7.Location = New System.Drawing.Point(6, 135)
        Me.pnl4_Label7.Name = "pnl4_Label7"
        Me.pnl4_Label7.Size = New System.Drawing.Size(100, 23)
        Me.pnl4_Label7.TabIndex = 14
        Me.pnl4_Label7.Text = "Empty Folder Count"
        '
        'pnl4_Label2
        '
        Me.pnl4_Label2.AutoEllipsis = True
        Me.pnl4_Label2.Location = New System.Drawing.Point(6, 5)
        Me.pnl4_Label2.Name = "pnl4_Label2"
        Me.pnl4_Label2.Size = New System.Drawing.Size(100, 23)
        Me.pnl4_Label2.TabIndex = 5
        Me.pnl4_Label2.Text = "Folder Count"
        '
        'pnl4_Label6
        '
        Me.pnl4_Label6.AutoEllipsis = True
        Me.pnl4_Label6.Location = New System.Drawing.Point(6, 103)
        Me.pnl4_Label6.Name = "pnl4_Label6"
        Me.pnl4_Label6.Size = New System.Drawing.Size(100, 23)
        Me.pnl4_Label6.TabIndex = 13
        Me.pnl4_Label6.Text = "Empty File Count"
        '
        'pnl4_ListBox1
        '
        Me.pnl4_ListBox1.FormattingEnabled = True
        Me.pnl4_ListBox1.Location = New System.Drawing.Point(9, 118)
        Me.pnl4_ListBox1.Name = "pnl4_ListBox1"
        Me.pnl4_ListBox1.Size = New System.Drawing.Size(120, 212)
        Me.pnl4_ListBox1.TabIndex = 0
        '
        'pnl4_Button1
        '
        Me.pnl4_Button1.AutoEllipsis = True
        Me.pnl4_Button1.Location = New System.Drawing.Point(405, 313)
        Me.pnl4_Button1.Name = "pnl4_Button1"
        Me.pnl4_Button1.Size = New System.Drawing.Size(117, 23)
        Me.pnl4_Button1.TabIndex = 1
        Me.pnl4_Button1.Text = "Stop"
        Me.pnl4_Button1.UseVisualStyleBackColor = True
        '
        'pnl1_CheckedListBox1
        '
        Me.pnl1_CheckedListBox1.CheckOnClick = True
        Me.pnl1_CheckedListBox1.FormattingEnabled = True
        Me.pnl1_CheckedListBox1.Location = New System.Drawing.Point(17, 118)
        Me.pnl1_CheckedListBox1.Name = "pnl1_CheckedListBox1"
        Me.pnl1_CheckedListBox1.Size = New System.Drawing.Size(120, 94)
        Me.pnl1_CheckedListBox1.TabIndex = 4
        '
        'pnl1_Label1
        '
        Me.pnl1_Label1.AutoEllipsis = True
        Me.pnl1_Label1.Location = New System.Drawing.Point(14, 92)
        Me.pnl1_Label1.Name = "pnl1_Label1"
        Me.pnl1_Label1.Size = New System.Drawing.Size(100, 23)
        Me.pnl1_Label1.TabIndex = 3
        Me.pnl1_Label1.Text = "Select Drive[s] or Folder[s] to Scan."
        '
        'pnl1_Button2
        '
        Me.pnl1_Button2.AutoEllipsis = True
        Me.pnl1_Button2.Location = New System.Drawing.Point(157, 118)
        Me.pnl1_Button2.Name = "pnl1_Button2"
        Me.pnl1_Button2.Size = New System.Drawing.Size(116, 94)
        Me.pnl1_Button2.TabIndex = 6
        Me.pnl1_Button2.Text = "Select Folder to Scan"
        Me.pnl1_Button2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.pnl1_Button1)
        Me.Panel1.Controls.Add(Me.pnl1_Label2)
        Me.Panel1.Controls.Add(Me.pnl1_ListBox2)
        Me.Panel1.Controls.Add(Me.pnl1_Button3)
        Me.Panel1.Controls.Add(Me.pnl1_TextBox1)
        Me.Panel1.Controls.Add(Me.pnl1_CheckedListBox1)
        Me.Panel1.Controls.Add(Me.pnl1_Label1)
        Me.Panel1.Controls.Add(Me.pnl1_Button2)
        Me.Panel1.Location = New System.Drawing.Point(15, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(233, 52)
        Me.Panel1.TabIndex = 14
        '
        'pnl1_Button1
        '
        Me.pnl1_Button1.AutoEllipsis = True
        Me.pnl1_Button1.Location = New System.Drawing.Point(322, 311)
        Me.pnl1_Button1.Name = "pnl1_Button1"
        Me.pnl1_Button1.Size = New System.Drawing.Size(75, 23)
        Me.pnl1_Button1.TabIndex = 11
        Me.pnl1_Button1.Text = "Remove Selected Item"
        Me.pnl1_Button1.UseVisualStyleBackColor = True
        '
        'pnl1_Label2
        '
        Me.pnl1_Label2.AutoEllipsis = True
        Me.pnl1_Label2.Location = New System.Drawing.Point(25, 229)
        Me.pnl1_Label2.Name = "pnl1_Label2"
        Me.pnl1_Label2.Size = New System.Drawing.Size(100, 23)
        Me.pnl1_Label2.TabIndex = 10
        Me.pnl1_Label2.Text = "Selected Drive[s] or Area[s]"
        '
        'pnl1_ListBox2
        '
        Me.pnl1_ListBox2.FormattingEnabled = True
        Me.pnl1_ListBox2.Location = New System.Drawing.Point(17, 255)
        Me.pnl1_ListBox2.Name = "pnl1_ListBox2"
        Me.pnl1_ListBox2.Size = New System.Drawing.Size(256, 95)
        Me.pnl1_ListBox2.TabIndex = 8
        '
        'pnl1_Button3
        '
        Me.pnl1_Button3.AutoEllipsis = True
        Me.pnl1_Button3.Location = New System.Drawing.Point(441, 311)
        Me.pnl1_Button3.Name = "pnl1_Button3"
        Me.pnl1_Button3.Size = New System.Drawing.Size(75, 23)
        Me.pnl1_Button3.TabIndex = 7
        Me.pnl1_Button3.Text = "Next"
        Me.pnl1_Button3.UseVisualStyleBackColor = True
        '
        'pnl1_TextBox1
        '
        Me.pnl1_TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnl1_TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.pnl1_TextBox1.Multiline = True
        Me.pnl1_TextBox1.Name = "pnl1_TextBox1"
        Me.pnl1_TextBox1.ReadOnly = True
        Me.pnl1_TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.pnl1_TextBox1.Size = New System.Drawing.Size(536, 75)
        Me.pnl1_TextBox1.TabIndex = 0
        Me.pnl1_TextBox1.Text = resources.GetString("pnl1_TextBox1.Text")
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.pnl2_TextBox2)
        Me.Panel2.Controls.Add(Me.pnl2_Label1)
        Me.Panel2.Controls.Add(Me.pnl2_Button3)
        Me.Panel2.Controls.Add(Me.pnl2_Button2)
        Me.Panel2.Controls.Add(Me.pnl2_TextBox1)
        Me.Panel2.Controls.Add(Me.pnl2_Label3)
        Me.Panel2.Controls.Add(Me.pnl2_CheckedListBox2)
        Me.Panel2.Location = New System.Drawing.Point(15, 70)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(233, 52)
        Me.Panel2.TabIndex = 15
        '
        'pnl2_TextBox2
        '
        Me.pnl2_TextBox2.Location = New System.Drawing.Point(13, 132)
        Me.pnl2_TextBox2.Multiline = True
        Me.pnl2_TextBox2.Name = "pnl2_TextBox2"
        Me.pnl2_TextBox2.ReadOnly = True
        Me.pnl2_TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.pnl2_TextBox2.Size = New System.Drawing.Size(112, 39)
        Me.pnl2_TextBox2.TabIndex = 13
        Me.pnl2_TextBox2.Text = "pnl2_TextBox2"
        Me.pnl2_TextBox2.WordWrap = False
        '
        'pnl2_Label1
        '
        Me.pnl2_Label1.AutoEllipsis = True
        Me.pnl2_Label1.Location = New System.Drawing.Point(10, 106)
        Me.pnl2_Label1.Name = "pnl2_Label1"
        Me.pnl2_Label1.Size = New System.Drawing.Size(100, 23)
        Me.pnl2_Label1.TabIndex = 11
        Me.pnl2_Label1.Text = "Area[s] selected to search."
        '
        'pnl2_Button3
        '
        Me.pnl2_Button3.AutoEllipsis = True
        Me.pnl2_Button3.Location = New System.Drawing.Point(474, 311)
        Me.pnl2_Button3.Name = "pnl2_Button3"
        Me.pnl2_Button3.Size = New System.Drawing.Size(75, 23)
        Me.pnl2_Button3.TabIndex = 10
        Me.pnl2_Button3.Text = "Next"
        Me.pnl2_Button3.UseVisualStyleBackColor = True
        '
        'pnl2_Button2
        '
        Me.pnl2_Button2.AutoEllipsis = True
        Me.pnl2_Button2.Location = New System.Drawing.Point(13, 311)
        Me.pnl2_Button2.Name = "pnl2_Button2"
        Me.pnl2_Button2.Size = New System.Drawing.Size(75, 23)
        Me.pnl2_Button2.TabIndex = 9
        Me.pnl2_Button2.Text = "Back"
        Me.pnl2_Button2.UseVisualStyleBackColor = True
        '
        'pnl2_TextBox1
        '
        Me.pnl2_TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnl2_TextBox1.Location = New System.Drawing.Point(13, 13)
        Me.pnl2_TextBox1.Multiline = True
        Me.pnl2_TextBox1.Name = "pnl2_TextBox1"
        Me.pnl2_TextBox1.ReadOnly = True
        Me.pnl2_TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.pnl2_TextBox1.Size = New System.Drawing.Size(536, 75)
        Me.pnl2_TextBox1.TabIndex = 1
        Me.pnl2_TextBox1.Text = resources.GetString("pnl2_TextBox1.Text")
        '
        'pnl2_Label3
        '
        Me.pnl2_Label3.AutoEllipsis = True
        Me.pnl2_Label3.Location = New System.Drawing.Point(10, 189)
        Me.pnl2_Label3.Name = "pnl2_Label3"
        Me.pnl2_Label3.Size = New System.Drawing.Size(100, 23)
        Me.pnl2_Label3.TabIndex = 8
        Me.pnl2_Label3.Text = "Select Actions[s] to Perform"
        '
        'pnl2_CheckedListBox2
        '
        Me.pnl2_CheckedListBox2.CheckOnClick = True
        Me.pnl2_CheckedListBox2.FormattingEnabled = True
        Me.pnl2_CheckedListBox2.Location = New System.Drawing.Point(13, 218)
        Me.pnl2_CheckedListBox2.Name = "pnl2_CheckedListBox2"
        Me.pnl2_CheckedListBox2.Size = New System.Drawing.Size(256, 34)
        Me.pnl2_CheckedListBox2.TabIndex = 7
        '
        'pnl4_Label4
        '
        Me.pnl4_Label4.AutoEllipsis = True
        Me.pnl4_Label4.Location = New System.Drawing.Point(6, 54)
        Me.pnl4_Label4.Name = "pnl4_Label4"
        Me.pnl4_Label4.Size = New System.Drawing.Size(100, 23)
        Me.pnl4_Label4.TabIndex = 10
        Me.pnl4_Label4.Text = "File Size"
        '
        'pnl4_Label5
        '
        Me.pnl4_Label5.AutoEllipsis = True
        Me.pnl4_Label5.Location = New System.Drawing.Point(6, 80)
        Me.pnl4_Label5.Name = "pnl4_Label5"
        Me.pnl4_Label5.Size = New System.Drawing.Size(100, 23)
        Me.pnl4_Label5.TabIndex = 11
        Me.pnl4_Label5.Text = "Current Folder"
        '
        'pnl4_Panel1
        '
        Me.pnl4_Panel1.AutoScroll = True
        Me.pnl4_Panel1.Controls.Add(Me.pnl4_Label2)
        Me.pnl4_Panel1.Controls.Add(Me.pnl4_Label7)
        Me.pnl4_Panel1.Controls.Add(Me.pnl4_Label3)
        Me.pnl4_Panel1.Controls.Add(Me.pnl4_Label6)
        Me.pnl4_Panel1.Controls.Add(Me.pnl4_Label4)
        Me.pnl4_Panel1.Controls.Add(Me.pnl4_Label5)
        Me.pnl4_Panel1.Location = New System.Drawing.Point(282, 87)
        Me.pnl4_Panel1.Name = "pnl4_Panel1"
        Me.pnl4_Panel1.Size = New System.Drawing.Size(200, 183)
        Me.pnl4_Panel1.TabIndex = 15
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.Controls.Add(Me.pnl4_Panel1)
        Me.Panel4.Controls.Add(Me.pnl4_Button3)
        Me.Panel4.Controls.Add(Me.pnl4_ProgressBar1)
        Me.Panel4.Controls.Add(Me.pnl4_Button2)
        Me.Panel4.Controls.Add(Me.pnl4_TextBox1)
        Me.Panel4.Controls.Add(Me.pnl4_ListBox1)
        Me.Panel4.Controls.Add(Me.pnl4_Button1)
        Me.Panel4.Location = New System.Drawing.Point(15, 212)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(236, 52)
        Me.Panel4.TabIndex = 17
        '
        'pnl3_TextBox3
        '
        Me.pnl3_TextBox3.Location = New System.Drawing.Point(17, 204)
        Me.pnl3_TextBox3.Multiline = True
        Me.pnl3_TextBox3.Name = "pnl3_TextBox3"
        Me.pnl3_TextBox3.ReadOnly = True
        Me.pnl3_TextBox3.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.pnl3_TextBox3.Size = New System.Drawing.Size(112, 39)
        Me.pnl3_TextBox3.TabIndex = 17
        Me.pnl3_TextBox3.Text = "pnl3_TextBox3"
        Me.pnl3_TextBox3.WordWrap = False
        '
        'pnl3_TextBox2
        '
        Me.pnl3_TextBox2.Location = New System.Drawing.Point(17, 121)
        Me.pnl3_TextBox2.Multiline = True
        Me.pnl3_TextBox2.Name = "pnl3_TextBox2"
        Me.pnl3_TextBox2.ReadOnly = True
        Me.pnl3_TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.pnl3_TextBox2.Size = New System.Drawing.Size(112, 39)
        Me.pnl3_TextBox2.TabIndex = 16
        Me.pnl3_TextBox2.Text = "pnl3_TextBox2"
        Me.pnl3_TextBox2.WordWrap = False
        '
        'pnl3_Label1
        '
        Me.pnl3_Label1.AutoEllipsis = True
        Me.pnl3_Label1.Location = New System.Drawing.Point(14, 95)
        Me.pnl3_Label1.Name = "pnl3_Label1"
        Me.pnl3_Label1.Size = New System.Drawing.Size(219, 23)
        Me.pnl3_Label1.TabIndex = 15
        Me.pnl3_Label1.Text = "Area[s] selected to search."
        '
        'pnl3_Label3
        '
        Me.pnl3_Label3.AutoEllipsis = True
        Me.pnl3_Label3.Location = New System.Drawing.Point(14, 178)
        Me.pnl3_Label3.Name = "pnl3_Label3"
        Me.pnl3_Label3.Size = New System.Drawing.Size(270, 23)
        Me.pnl3_Label3.TabIndex = 14
        Me.pnl3_Label3.Text = "Actions[s] selected to Perform"
        '
        'pnl3_Button3
        '
        Me.pnl3_Button3.AutoEllipsis = True
        Me.pnl3_Button3.Location = New System.Drawing.Point(478, 326)
        Me.pnl3_Button3.Name = "pnl3_Button3"
        Me.pnl3_Button3.Size = New System.Drawing.Size(75, 23)
        Me.pnl3_Button3.TabIndex = 3
        Me.pnl3_Button3.Text = "Start"
        Me.pnl3_Button3.UseVisualStyleBackColor = True
        '
        'pnl3_Button2
        '
        Me.pnl3_Button2.AutoEllipsis = True
        Me.pnl3_Button2.Location = New System.Drawing.Point(17, 326)
        Me.pnl3_Button2.Name = "pnl3_Button2"
        Me.pnl3_Button2.Size = New System.Drawing.Size(75, 23)
        Me.pnl3_Button2.TabIndex = 2
        Me.pnl3_Button2.Text = "Back"
        Me.pnl3_Button2.UseVisualStyleBackColor = True
        '
        'pnl3_TextBox1
        '
        Me.pnl3_TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnl3_TextBox1.Location = New System.Drawing.Point(17, 12)
        Me.pnl3_TextBox1.Multiline = True
        Me.pnl3_TextBox1.Name = "pnl3_TextBox1"
        Me.pnl3_TextBox1.ReadOnly = True
        Me.pnl3_TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.pnl3_TextBox1.Size = New System.Drawing.Size(536, 75)
        Me.pnl3_TextBox1.TabIndex = 1
        Me.pnl3_TextBox1.Text = resources.GetString("pnl3_TextBox1.Text")
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.pnl3_TextBox3)
        Me.Panel3.Controls.Add(Me.pnl3_TextBox2)
        Me.Panel3.Controls.Add(Me.pnl3_Label1)
        Me.Panel3.Controls.Add(Me.pnl3_Label3)
        Me.Panel3.Controls.Add(Me.pnl3_Button3)
        Me.Panel3.Controls.Add(Me.pnl3_Button2)
        Me.Panel3.Controls.Add(Me.pnl3_TextBox1)
        Me.Panel3.Location = New System.Drawing.Point(15, 142)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(233, 55)
        Me.Panel3.TabIndex = 16
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'Form6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(831, 443)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form6"
        Me.Text = "Searcher"
        Me.Panel5.ResumeLayout(False)
        Me.pnl5_Panel3.ResumeLayout(False)
        Me.pnl5_Panel2.ResumeLayout(False)
        Me.pnl5_Panel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnl4_Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl4_Label3 As Label
    Friend WithEvents pnl4_Button3 As Button
    Friend WithEvents pnl4_ProgressBar1 As ProgressBar
    Friend WithEvents pnl4_Button2 As Button
    Friend WithEvents pnl4_TextBox1 As TextBox
    Friend WithEvents Panel5 As Panel
    Friend WithEvents pnl5_Panel3 As Panel
    Friend WithEvents pnl5_pnl3_Button1 As Button
    Friend WithEvents pnl5_pnl3_ListView1 As ListView
    Friend WithEvents ID As ColumnHeader
    Friend WithEvents FileName As ColumnHeader
    Friend WithEvents FilePath As ColumnHeader
    Friend WithEvents FileLen As ColumnHeader
    Friend WithEvents Matches As ColumnHeader
    Friend WithEvents ByteMatch As ColumnHeader
    Friend WithEvents pnl5_Panel2 As Panel
    Friend WithEvents pnl5_pln2_Label2 As Label
    Friend WithEvents pnl5_pnl2_Button2 As Button
    Friend WithEvents pnl5_pnl2_ListBox2 As ListBox
    Friend WithEvents pnl5_pnl2_Button1 As Button
    Friend WithEvents pnl5_pln2_Label1 As Label
    Friend WithEvents pnl5_pnl2_ListBox1 As ListBox
    Friend WithEvents pnl5_Label1 As Label
    Friend WithEvents pnl5_Panel1 As Panel
    Friend WithEvents pnl5_pnl1_ProgressBar1 As ProgressBar
    Friend WithEvents pnl5_pnl1_Label1 As Label
    Friend WithEvents pnl5_ListBox_zerofiles As ListBox
    Friend WithEvents pnl5_ListBox_emptyfolders As ListBox
    Friend WithEvents pnl5_Button4 As Button
    Friend WithEvents pnl5_Button3 As Button
    Friend WithEvents pnl5_Button2 As Button
    Friend WithEvents pnl5_Button1 As Button
    Friend WithEvents pnl4_Label7 As Label
    Friend WithEvents pnl4_Label2 As Label
    Friend WithEvents pnl4_Label6 As Label
    Friend WithEvents pnl4_ListBox1 As ListBox
    Friend WithEvents pnl4_Button1 As Button
    Friend WithEvents pnl1_CheckedListBox1 As CheckedListBox
    Friend WithEvents pnl1_Label1 As Label
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents pnl1_Button2 As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents pnl1_Button1 As Button
    Friend WithEvents pnl1_Label2 As Label
    Friend WithEvents pnl1_ListBox2 As ListBox
    Friend WithEvents pnl1_Button3 As Button
    Friend WithEvents pnl1_TextBox1 As TextBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents pnl2_TextBox2 As TextBox
    Friend WithEvents pnl2_Label1 As Label
    Friend WithEvents pnl2_Button3 As Button
    Friend WithEvents pnl2_Button2 As Button
    Friend WithEvents pnl2_TextBox1 As TextBox
    Friend WithEvents pnl2_Label3 As Label
    Friend WithEvents pnl2_CheckedListBox2 As CheckedListBox
    Friend WithEvents pnl4_Label4 As Label
    Friend WithEvents pnl4_Label5 As Label
    Friend WithEvents pnl4_Panel1 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents pnl3_TextBox3 As TextBox
    Friend WithEvents pnl3_TextBox2 As TextBox
    Friend WithEvents pnl3_Label1 As Label
    Friend WithEvents pnl3_Label3 As Label
    Friend WithEvents pnl3_Button3 As Button
    Friend WithEvents pnl3_Button2 As Button
    Friend WithEvents pnl3_TextBox1 As TextBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
