''' <summary>
''' The window of one drive, named in its Tag by loadform9: its details from DriveInfo and a pie of
''' used (red) and free (green) space, as the My Drives tiles draw it.
''' </summary>
Public Class Form9
    Inherits System.Windows.Forms.Form
    Private ReadOnly Label1 As New Label
    Private ReadOnly PictureBox1 As New PictureBox

    Public Sub New()
        Label1.Dock = DockStyle.Fill
        PictureBox1.Dock = DockStyle.Left
        PictureBox1.Width = 200
        Controls.Add(Label1)
        Controls.Add(PictureBox1)
        ClientSize = New Size(520, 220)
        BackColor = Color.White
    End Sub

    Private Sub Form9_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim drive As New IO.DriveInfo(Tag)
        Text = Application.ProductName & " " & drive.Name
        Try
            Label1.Text = "Drive: " & drive.Name & vbNewLine & "Label: " & drive.VolumeLabel & vbNewLine & "Type: " & drive.DriveType.ToString & vbNewLine & "Format: " & drive.DriveFormat & vbNewLine & vbNewLine &
                "Size: " & Format(drive.TotalSize / 1073741824, "#,##0.00") & " GB" & vbNewLine &
                "Used: " & Format((drive.TotalSize - drive.TotalFreeSpace) / 1073741824, "#,##0.00") & " GB" & vbNewLine &
                "Free: " & Format(drive.AvailableFreeSpace / 1073741824, "#,##0.00") & " GB"
            Dim used As Single = CSng(360 - drive.AvailableFreeSpace / drive.TotalSize * 360)
            Dim pie As New Bitmap(200, 200)
            Using g As Graphics = Graphics.FromImage(pie)
                g.FillPie(Brushes.Red, 10, 10, 180, 180, 0, used)
                g.FillPie(Brushes.Green, 10, 10, 180, 180, used, 360 - used)
                g.DrawEllipse(Pens.Blue, 10, 10, 180, 180)
            End Using
            PictureBox1.Image = pie
        Catch ex As Exception
            ' A drive that is not ready shows the error in place of its details.
            Label1.Text = "Drive: " & drive.Name & vbNewLine & ex.Message
        End Try
    End Sub
End Class
