Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel_Main As Panel
    Friend WithEvents Panel_Controls As Panel
    Friend WithEvents PictureBox_Clean As PictureBox
    Friend WithEvents PictureBox_Analyse As PictureBox
    Friend WithEvents PictureBox_Settings As PictureBox
    Friend WithEvents CLB_MenuItems As CheckedListBox
    Friend WithEvents Panel_Start As Panel
    Friend WithEvents Panel_Start_Right As Panel
    Friend WithEvents Panel_Start_left As Panel
    Friend WithEvents Panel_AC_Run As Panel
    Friend WithEvents Panel_AC_Finished As Panel
    Friend WithEvents Label_Running_Update As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Label_RunFinished As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents LB_decryptor As ListBox
    Friend WithEvents LB_FoundFiles_Selected As ListBox
    Friend WithEvents LB_FoundRegistry_Selected As ListBox
    Friend WithEvents CLB_NewMenuItems As CheckedListBox
    Friend WithEvents CLB_MenuItems_Help As CheckedListBox
    Friend WithEvents LB_FoundRegistry_NonSelected As ListBox
    Friend WithEvents LB_FoundFiles_NonSelected As ListBox
    Friend WithEvents TextBox_RunFinished As TextBox
    Friend WithEvents PictureBox_topbanner_holder As PictureBox
    Friend WithEvents CLB_for_cleaning As CheckedListBox
    Friend WithEvents Label_Run_Current As Label
    Friend WithEvents Label_Skip As Label
    Friend WithEvents PictureBox_facebook As PictureBox
    Friend WithEvents CLB_userown As CheckedListBox
    Friend WithEvents Lbl_check_OnOff As Label
    Friend WithEvents pb_btn1 As PictureBox
    Friend WithEvents pb_btn2 As PictureBox
    Friend WithEvents PictureBox_twitter As PictureBox
    Friend WithEvents PictureBox_S2 As PictureBox
    Friend WithEvents PictureBox_AW As PictureBox
    Friend WithEvents PictureBox_S4 As PictureBox
    Friend WithEvents PictureBox_S3 As PictureBox
    Friend WithEvents Label_infoT As Label
    Friend WithEvents Label_infoB As Label
    Friend WithEvents Panel_Control_Links As Panel
    Friend WithEvents WebBrowser1 As WebBrowser
    Friend WithEvents ProgressBar_Loading As ProgressBar
    Friend WithEvents CLB_FileLocation As CheckedListBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Label_stop As Label
    Public WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label_selected As Label
    Friend WithEvents Shutdown_CheckBox As CheckBox
    Friend WithEvents LblLicence As Label

    'Builds the controls that Form1.vb and this file declare; the Resize handlers lay them out.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel_Main = New Panel()
        Me.Panel_Controls = New Panel()
        Me.Panel_Start = New Panel()
        Me.Panel_Start_Right = New Panel()
        Me.Panel_Start_left = New Panel()
        Me.Panel_AC_Run = New Panel()
        Me.Panel_AC_Finished = New Panel()
        Me.Panel_Control_Links = New Panel()
        Me.PictureBox_Clean = New PictureBox()
        Me.PictureBox_Analyse = New PictureBox()
        Me.PictureBox_Settings = New PictureBox()
        Me.PictureBox_topbanner_holder = New PictureBox()
        Me.PictureBox_facebook = New PictureBox()
        Me.pb_btn1 = New PictureBox()
        Me.pb_btn2 = New PictureBox()
        Me.PictureBox_twitter = New PictureBox()
        Me.PictureBox_S2 = New PictureBox()
        Me.PictureBox_AW = New PictureBox()
        Me.PictureBox_S4 = New PictureBox()
        Me.PictureBox_S3 = New PictureBox()
        Me.CLB_MenuItems = New CheckedListBox()
        Me.CLB_NewMenuItems = New CheckedListBox()
        Me.CLB_MenuItems_Help = New CheckedListBox()
        Me.CLB_for_cleaning = New CheckedListBox()
        Me.CLB_userown = New CheckedListBox()
        Me.CLB_FileLocation = New CheckedListBox()
        Me.LB_decryptor = New ListBox()
        Me.LB_FoundFiles_Selected = New ListBox()
        Me.LB_FoundRegistry_Selected = New ListBox()
        Me.LB_FoundRegistry_NonSelected = New ListBox()
        Me.LB_FoundFiles_NonSelected = New ListBox()
        Me.Label_Running_Update = New Label()
        Me.Label_RunFinished = New Label()
        Me.Label_Run_Current = New Label()
        Me.Label_Skip = New Label()
        Me.Lbl_check_OnOff = New Label()
        Me.Label_infoT = New Label()
        Me.Label_infoB = New Label()
        Me.Label_stop = New Label()
        Me.Label_selected = New Label()
        Me.LblLicence = New Label()
        Me.Label_Feedback = New Label()
        Me.ProgressBar1 = New ProgressBar()
        Me.ProgressBar_Loading = New ProgressBar()
        Me.TextBox_RunFinished = New TextBox()
        Me.Button3 = New Button()
        Me.Shutdown_CheckBox = New CheckBox()
        Me.WebBrowser1 = New WebBrowser()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.ToolTip2 = New ToolTip(Me.components)
        Me.Timer_mycomputer = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.SuspendLayout()
        Me.Panel_Start.Controls.Add(Me.Panel_Start_left)
        Me.Panel_Start.Controls.Add(Me.Panel_Start_Right)
        Me.Panel_AC_Run.Controls.Add(Me.Label_Run_Current)
        Me.Panel_AC_Run.Controls.Add(Me.Label_Skip)
        Me.Panel_AC_Run.Controls.Add(Me.Label_stop)
        Me.Panel_AC_Run.Controls.Add(Me.ProgressBar1)
        Me.Panel_AC_Run.Controls.Add(Me.Shutdown_CheckBox)
        Me.Panel_AC_Run.Controls.Add(Me.Label_Running_Update)
        Me.Panel_AC_Finished.Controls.Add(Me.pb_btn1)
        Me.Panel_AC_Finished.Controls.Add(Me.pb_btn2)
        Me.Panel_AC_Finished.Controls.Add(Me.Lbl_check_OnOff)
        Me.Panel_AC_Finished.Controls.Add(Me.Label_RunFinished)
        Me.Panel_AC_Finished.Controls.Add(Me.TextBox_RunFinished)
        Me.Panel_Main.Controls.Add(Me.Panel_Start)
        Me.Panel_Main.Controls.Add(Me.Panel_AC_Run)
        Me.Panel_Main.Controls.Add(Me.Panel_AC_Finished)
        Me.Panel_Controls.Controls.Add(Me.PictureBox_Settings)
        Me.Panel_Controls.Controls.Add(Me.PictureBox_Analyse)
        Me.Panel_Controls.Controls.Add(Me.PictureBox_Clean)
        Me.Panel_Controls.Controls.Add(Me.Label_selected)
        Me.Panel_Control_Links.Controls.Add(Me.PictureBox_facebook)
        Me.Panel_Control_Links.Controls.Add(Me.PictureBox_twitter)
        Me.Panel_Control_Links.Controls.Add(Me.PictureBox_AW)
        Me.Panel_Control_Links.Controls.Add(Me.PictureBox_S2)
        Me.Panel_Control_Links.Controls.Add(Me.PictureBox_S3)
        Me.Panel_Control_Links.Controls.Add(Me.PictureBox_S4)
        Me.Panel_Control_Links.Controls.Add(Me.Label_infoB)
        Me.Panel_Control_Links.Controls.Add(Me.Label_infoT)
        Me.CLB_MenuItems.Visible = False
        Me.CLB_NewMenuItems.Visible = False
        Me.CLB_MenuItems_Help.Visible = False
        Me.CLB_for_cleaning.Visible = False
        Me.CLB_userown.Visible = False
        Me.CLB_FileLocation.Visible = False
        Me.LB_decryptor.Visible = False
        Me.LB_FoundFiles_Selected.Visible = False
        Me.LB_FoundRegistry_Selected.Visible = False
        Me.LB_FoundRegistry_NonSelected.Visible = False
        Me.LB_FoundFiles_NonSelected.Visible = False
        Me.WebBrowser1.Visible = False
        Me.Controls.Add(Me.PictureBox_topbanner_holder)
        Me.Controls.Add(Me.LblLicence)
        Me.Controls.Add(Me.Label_Feedback)
        Me.Controls.Add(Me.ProgressBar_Loading)
        Me.Controls.Add(Me.Panel_Main)
        Me.Controls.Add(Me.Panel_Controls)
        Me.Controls.Add(Me.Panel_Control_Links)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.CLB_MenuItems)
        Me.Controls.Add(Me.CLB_NewMenuItems)
        Me.Controls.Add(Me.CLB_MenuItems_Help)
        Me.Controls.Add(Me.CLB_for_cleaning)
        Me.Controls.Add(Me.CLB_userown)
        Me.Controls.Add(Me.CLB_FileLocation)
        Me.Controls.Add(Me.LB_decryptor)
        Me.Controls.Add(Me.LB_FoundFiles_Selected)
        Me.Controls.Add(Me.LB_FoundRegistry_Selected)
        Me.Controls.Add(Me.LB_FoundRegistry_NonSelected)
        Me.Controls.Add(Me.LB_FoundFiles_NonSelected)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Panel_AC_Run.Visible = False
        Me.Panel_AC_Finished.Visible = False
        Me.TextBox_RunFinished.Multiline = True
        Me.TextBox_RunFinished.ScrollBars = ScrollBars.Both
        Me.ProgressBar_Loading.Visible = False
        Me.Label_Skip.AutoSize = True
        Me.Label_Skip.Text = "Skip"
        Me.Label_stop.AutoSize = True
        Me.Label_stop.Text = "Stop"
        Me.Label_Feedback.AutoSize = True
        Me.Label_Feedback.Text = "Feedback"
        Me.LblLicence.AutoSize = True
        Me.LblLicence.Text = ""
        Me.Label_infoB.AutoSize = True
        Me.Label_infoB.Text = "No Messages."
        Me.pb_btn1.BackgroundImageLayout = ImageLayout.Stretch
        Me.pb_btn2.BackgroundImageLayout = ImageLayout.Stretch
        Me.Label_Skip.Cursor = Cursors.Hand
        Me.Label_stop.Cursor = Cursors.Hand
        Me.Shutdown_CheckBox.AutoSize = True
        Me.Shutdown_CheckBox.Text = "Shutdown When Finished"
        Me.Lbl_check_OnOff.Text = "Showing Summary"
        Me.Button3.Text = "Button3"
        Me.ClientSize = New System.Drawing.Size(909, 491)
        Me.Name = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
