''' <summary>
''' The program update: downloads ac3setup.exe from beside the update page into the data folder
''' and sets loaded\autoupdate, so that closing the program writes install.bat to put it in place.
''' </summary>
Public Class Form7
    Inherits System.Windows.Forms.Form
    Private ReadOnly Label1 As New Label

    Public Sub New()
        Label1.Dock = DockStyle.Fill
        Label1.TextAlign = ContentAlignment.MiddleCenter
        Controls.Add(Label1)
        ClientSize = New Size(420, 140)
        Text = Application.ProductName & " Program Update"
    End Sub

    Private Sub Form7_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Label1.Text = "Downloading The New Program Version. Please Wait..."
        Label1.Refresh()
        Try
            Dim client As New Net.WebClient
            client.DownloadFile(web_folder(AC_URL_CheckForUpdate) & "ac3setup.exe", acappdatapath & "\ac3setup.exe")
            My.Computer.Registry.SetValue(acdb_registry_path & "\loaded", "autoupdate", True)
            Label1.Text = "The New Version Is Put In Place When The Program Closes."
        Catch ex As Exception
            Label1.Text = "Unable To Download The Program Update." & vbNewLine & ex.Message
        End Try
    End Sub
End Class
