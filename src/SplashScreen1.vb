''' <summary>
''' Shown while the program loads. update_msg and check_for_update slide their text in on Label1.
''' </summary>
Public NotInheritable Class SplashScreen1
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label1 As Label

    Public Sub New()
        Label1 = New Label()
        Label1.AutoSize = True
        Controls.Add(Label1)
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        BackColor = Color.White
        BackgroundImage = My.Resources.header
        BackgroundImageLayout = ImageLayout.Zoom
        ClientSize = New Size(420, 200)
        Text = Application.ProductName
    End Sub
End Class
