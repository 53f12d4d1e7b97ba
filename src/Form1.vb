' Shuts the application down when the main form closes. It stops background work, records the
' last-used time and the last checked app in the registry, and deletes temporary script, backup
' and help files. It saves the background temp file with retries and closes every other open form.
' It then clears the "loaded" flags for the tracked forms and runs a pending install script before
' ending the process. The registry values under "loaded" are the same flags that
' del_regitemsforopenforms resets.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System
Imports System.Linq
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Net.NetworkInformation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Global variables
    Private numberlist()
    Private counter_files_selected_count() As Double
    Private counter_files_NON_selected_count() As Double
    Private counter_files_selected_size() As Double
    Private counter_files_NON_selected_size() As Double
    Private counter_registry_selected_count() As Double
    Private counter_registry_NON_selected_count() As Double
    Private counter_selected_number As Double
    Private counter_seleceted_for_clean As Boolean
    Private counter_run_time As String
    Private my_search_sub_folders As Boolean
    Private my_search_reg_all_data As Boolean
    Private skip_search As Boolean 'skips just 1 item in searching
    Private stop_search As Boolean 'stops the search altogether - activates once skip is clicked
    Private run_finished_infomsg(7)
    Private find_random_folder As Boolean = False
    Private FR_possible_folders(0) As String
    Private DecryptorRunOK As Boolean
    Private checked_paths(0) As String
    Private RunACfinishMsgResult As String
    Private RunACfinishMsgList As String
    Private CFilelistAvailable(0)

    Private Declare Function SHEmptyRecycleBin Lib "shell32.dll" Alias "SHEmptyRecycleBinA" (ByVal hWnd As Integer, ByVal pszRootPath As String, ByVal dwFlags As Integer) As Integer
    Private Declare Function SHUpdateRecycleBinIcon Lib "shell32.dll" () As Integer
    ''' <summary>
    ''' Bit flags that are OR'd into dwFlags of SHEmptyRecycleBin to skip the confirmation dialog
    ''' and the sound.
    ''' </summary>
    Private Const SHERB_NOCONFIRMATION = &H1
    Private Const SHERB_NOSOUND = &H4

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Timer_mycomputer As System.Windows.Forms.Timer
    Friend WithEvents Label_Feedback As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub del_regitemsforopenforms()
        ' Any error, such as a missing "loaded" key, is suppressed so that the reset never stops
        ' the caller.
        On Error Resume Next
        Dim objRegistryKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\LannoVan\Atomic Cleaner\loaded", True)

        Dim nameregkeys = objRegistryKey.GetValueNames

        Dim I As Integer
        For I = 0 To UBound(nameregkeys)
            ' Value names are read from the hard-coded key but written under acdb_registry_path.
            ' Both must resolve to the same key for each flag to be reset to False.
            My.Computer.Registry.SetValue(acdb_registry_path + "\" + "loaded", nameregkeys(I), False) 'False
        Next
        objRegistryKey.Close()
    End Sub

    ''' <summary>
    ''' Repaints the form while it is dragged so that it does not leave stale drawing behind.
    ''' </summary>
    Private Sub Form1_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Me.Refresh()
    End Sub

    Private Sub Form1_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Refresh()
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Dim i As Integer = 0
        ' Setting the cancel flag and then pumping messages gives running background work a chance
        ' to notice the stop before files are removed.
        BGW_cancelRun = True
        Application.DoEvents()
        'Save data to registry when PC is shutdonw etc

        My.Computer.Registry.SetValue(acdb_registry_path, "Last Used", Now().ToString, RegistryValueKind.String)

        ' Each delete has its own Try so that a missing or locked file never blocks the deletions
        ' after it.
        Try
            My.Computer.FileSystem.DeleteFile(acdb_scriptfile)
        Catch ex As Exception

        End Try

        Try
            My.Computer.FileSystem.DeleteFile(acdb_scriptfile_log)
        Catch ex As Exception

        End Try

        Try
            My.Computer.FileSystem.DeleteFile(acdb_database_bak)
        Catch ex As Exception

        End Try

        Try
            My.Computer.FileSystem.DeleteFile(acdb_menuitems_bak)
        Catch ex As Exception

        End Try

        Try
            My.Computer.FileSystem.DeleteFile(acdb_menuitems_new_help)
        Catch ex As Exception

        End Try

        Try
            My.Computer.FileSystem.DeleteFile(acdb_restorePoint_scriptfile)
        Catch ex As Exception

        End Try

        ' Retries the save until it succeeds or fails five times. With i starting at 0, the fifth
        ' failure makes i = 5, which passes the "> 4" test and leaves the loop without a saved
        ' file.
        Do
            Application.DoEvents()
            Try
                save_BGW_tempfile()
                Exit Do
            Catch ex As Exception
                i += 1
                If i > 4 Then
                    Exit Do
                End If
            End Try

        Loop

        Try
            My.Computer.FileSystem.DeleteFile(BGW_tempfile)
        Catch ex As Exception

        End Try

        Try
            My.Computer.Registry.SetValue(acdb_registry_path, "LastAppChecked", BGW_CurrentAppChecked)
        Catch ex As Exception

        End Try


        ' Walks the collection from the highest index down, because each Close removes a form and
        ' shifts the later indexes. The For loop reassigns i, so its value from the retry count
        ' does not matter.
        Try
            Dim CloseTheseForms As FormCollection = My.Application.OpenForms
            Dim totalopenforms As Integer = (CloseTheseForms.Count - 1)

            Dim CloseTheseForm As Form
            For i = totalopenforms To 0 Step -1
                Try
                    CloseTheseForm = CloseTheseForms(i)
                    CloseTheseForm.Close()
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try

        ' Marks these three forms as not loaded so that a later start does not treat them as still
        ' open.
        My.Computer.Registry.SetValue(acdb_registry_path + "\" + "loaded", "vault", False)
        My.Computer.Registry.SetValue(acdb_registry_path + "\" + "loaded", "searcher", False)
        My.Computer.Registry.SetValue(acdb_registry_path + "\" + "loaded", "mapper", False)

        ' This second pass closes anything that is left. Closing forms while enumerating can
        ' change the collection and throw, and the Try absorbs that.
        Try
            For Each tempitem As Form In My.Application.OpenForms
                tempitem.Close()
            Next
        Catch ex As Exception

        End Try

        If My.Computer.FileSystem.FileExists(acappdatapath + "\" + "install.bat") Then 'update file still in the folder - version updated and program still closing. 
            ' The install script runs in a hidden window, and End follows at once so the process
            ' exits while the script carries on.
            Dim p As New ProcessStartInfo
            p.WindowStyle = ProcessWindowStyle.Hidden
            p.FileName = acappdatapath + "\" + "install.bat"
            Process.Start(p)
        End If

        End '- now complete
    End Sub


End Class
