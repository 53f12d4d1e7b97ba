Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs on the UI thread before Form1 loads. The splash stays up until Form1_Shown has
        ''' checked for updates and built the start page.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            rebuild_file_paths()
            ' Creates the data folder and its logs folder in one call.
            My.Computer.FileSystem.CreateDirectory(acdb_SaveLogLocation)
            SplashScreen1.Show()
            SplashScreen1.Refresh()
            build_font()
            build_graphic_bmps()
            BuildHelpScreenOrder()
            load_menu_lists()
        End Sub
    End Class
End Namespace
