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

    Public Sub analyse() ' filled by issue 4
    End Sub

    Public Sub build_results_page() ' filled by issue 4
    End Sub

    Private Sub get_registry_data() ' filled by issue 4
    End Sub

    Public Sub CFP_detect_installed_programs() ' filled by issue 3
    End Sub

    Public Sub CFP_resumeSearch() ' filled by issue 3
    End Sub
End Class
