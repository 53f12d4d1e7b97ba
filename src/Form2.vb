''' <summary>
''' The help window: the help page whose number is in Tag, a picture, a text or both as
''' help_infotype says. Module6 reuses the open window by changing its Tag, so the page is read
''' again each time the window is activated.
''' </summary>
Public Class Form2
    Inherits System.Windows.Forms.Form
    Private ReadOnly PictureBox1 As New PictureBox
    Private ReadOnly TextBox1 As New TextBox

    Public Sub New()
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.Dock = DockStyle.Fill
        TextBox1.Multiline = True
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Vertical
        Controls.Add(PictureBox1)
        Controls.Add(TextBox1)
        ClientSize = New Size(560, 420)
        Icon = Form1.Icon
    End Sub

    Private Sub Form2_Activated(sender As Object, e As EventArgs) Handles Me.Load, Me.Activated
        Dim page As Integer = Val(Tag)
        Dim pagetype As String = LCase(help_infotype(page))
        PictureBox1.Image = help_infolist(page, 0)
        TextBox1.Text = help_infolist(page, 1)
        PictureBox1.Visible = pagetype <> "text"
        TextBox1.Visible = pagetype <> "pic"
        TextBox1.Dock = IIf(pagetype = "text", DockStyle.Fill, DockStyle.Bottom)
        TextBox1.Height = ClientSize.Height / 2
        Text = Application.ProductName & " Help " & (page + 1) & " of " & help_infotype.Length
    End Sub
End Class
