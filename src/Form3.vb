''' <summary>
''' Downloads the database whose id is in Tag. The code list at AC_URL_UpdateDatabase names each
''' database's file on a line "id=file"; the file, beside the list, is saved into dbs\ and
''' replaces ACDB.cdb, the old one kept as ACDB.bak until the program closes.
''' </summary>
Public Class Form3
    Inherits System.Windows.Forms.Form
    Friend ReadOnly Label1 As New Label

    Public Sub New()
        Label1.Dock = DockStyle.Fill
        Label1.TextAlign = ContentAlignment.MiddleCenter
        Controls.Add(Label1)
        ClientSize = New Size(420, 140)
    End Sub

    Private Sub Form3_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        download_database()
    End Sub

    Public Sub download_database()
        Dim filename As String = ""
        Label1.Text = "Downloading Database " & Tag & ". Please Wait..."
        Label1.Refresh()
        Try
            Dim client As New Net.WebClient
            For Each line As String In Split(Replace(client.DownloadString(web_address(AC_URL_UpdateDatabase)), vbCr, ""), vbLf)
                If InStr(line, "=") > 0 AndAlso Trim(Mid(line, 1, InStr(line, "=") - 1)) = Tag Then filename = Trim(Mid(line, InStr(line, "=") + 1))
            Next
            If filename = "" Then Throw New Exception("The server has no database " & Tag & ".")
            My.Computer.FileSystem.CreateDirectory(UpdateDatabaseSaveLocation)
            client.DownloadFile(web_folder(AC_URL_UpdateDatabase) & filename, UpdateDatabaseSaveLocation & filename)
            My.Computer.FileSystem.CopyFile(acdb_database, acdb_database_bak, True)
            My.Computer.FileSystem.CopyFile(UpdateDatabaseSaveLocation & filename, acdb_database, True)
            My.Computer.Registry.SetValue(acdb_registry_path, "Database Version", Tag)
            AC_updateAvailableDatabase = False
            Label1.Text = "Database " & Tag & " Installed." & vbNewLine & "Settings > Programs > CHECK NOW Finds The Programs It Knows."
        Catch ex As Exception
            Label1.Text = "Unable To Download Database " & Tag & "." & vbNewLine & ex.Message
        End Try
    End Sub
End Class
