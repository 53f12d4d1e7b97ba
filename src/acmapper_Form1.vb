''' <summary>
''' The disk mapper: the subfolders of a folder with their total sizes, largest first. It starts
''' at the first drive's root; a double-click goes into a folder, Choose Folder picks another.
''' </summary>
Public Class acmapper_Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each row's index matches the same index in folders, which holds the full path the row's text
    ''' only ends with.
    ''' </summary>
    Friend WithEvents ListBox1 As New ListBox
    Private WithEvents Button1 As New Button
    Private ReadOnly folders As New List(Of String)

    Public Sub New()
        ListBox1.Dock = DockStyle.Fill
        Button1.Dock = DockStyle.Top
        Button1.Text = "Choose Folder"
        Controls.Add(ListBox1)
        Controls.Add(Button1)
        ClientSize = New Size(600, 400)
        Icon = Form1.Icon
    End Sub

    Private Sub acmapper_Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The loaded\mapper registry value is True only while this window is open; FormClosed sets
        ' it back to False.
        My.Computer.Registry.SetValue(acdb_registry_path & "\" & "loaded", "mapper", True)
        map_folder(My.Computer.FileSystem.Drives(0).Name)
    End Sub

    Private Sub acmapper_Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        My.Computer.Registry.SetValue(acdb_registry_path & "\" & "loaded", "mapper", False)
    End Sub

    Public Sub map_folder(ByVal folder As String)
        Dim sizes As New Dictionary(Of String, Double)
        Me.Cursor = Cursors.WaitCursor
        Text = Application.ProductName & " Mapper " & folder
        ' Only the immediate subfolders get rows, each sized through its whole tree; files lying
        ' directly in the folder get no row.
        For Each subfolder As String In IO.Directory.GetDirectories(folder)
            sizes(subfolder) = folder_size(New IO.DirectoryInfo(subfolder))
        Next
        ' Both lists are cleared and refilled in the same loop, so their indexes stay aligned.
        folders.Clear()
        ListBox1.Items.Clear()
        For Each entry In sizes.OrderByDescending(Function(x) x.Value)
            folders.Add(entry.Key)
            ' Bytes become MB: 1572864 / 1048576 = 1.5 gives "1.50 MB   " and the path.
            ListBox1.Items.Add(Format(entry.Value / 1048576, "#,##0.00") & " MB   " & entry.Key)
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The bytes of every file below the folder; folders that cannot be read count nothing.
    ''' </summary>
    Private Function folder_size(ByVal folder As IO.DirectoryInfo) As Double
        Dim size As Double = 0
        ' A failure keeps the bytes already added, so an unreadable folder counts only what was
        ' read before it failed.
        Try
            For Each file As IO.FileInfo In folder.GetFiles()
                size += file.Length
            Next
            For Each subfolder As IO.DirectoryInfo In folder.GetDirectories()
                ' Junctions and symbolic links are skipped, so a link back to a parent cannot
                ' recurse endlessly or count data twice.
                If (subfolder.Attributes And IO.FileAttributes.ReparsePoint) = 0 Then size += folder_size(subfolder)
            Next
        Catch ex As Exception
        End Try
        Return size
    End Function

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        ' SelectedIndex is -1 when no row is selected.
        If ListBox1.SelectedIndex >= 0 Then map_folder(folders(ListBox1.SelectedIndex))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dialog As New FolderBrowserDialog
        If dialog.ShowDialog() = DialogResult.OK Then map_folder(dialog.SelectedPath)
    End Sub
End Class
