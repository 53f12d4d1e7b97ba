' Gives two picture-box buttons a hover effect by swapping each one's background image to a hover
' version while the pointer moves over it and back to its normal image when the pointer leaves.
Partial Public Class Form1

#Region "  Button Hover  "
    Private Sub pb_btn1_MouseLeave(sender As Object, e As EventArgs) Handles pb_btn1.MouseLeave
        pb_btn1.BackgroundImage = My.Resources.okay
    End Sub
    ''' <summary>
    ''' MouseMove fires on every pointer movement, so the hover image is reassigned repeatedly until
    ''' MouseLeave restores the normal one.
    ''' </summary>
    Private Sub pb_btn1_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_btn1.MouseMove
        pb_btn1.BackgroundImage = My.Resources.okayhover
    End Sub
    Private Sub pb_btn2_MouseLeave(sender As Object, e As EventArgs) Handles pb_btn2.MouseLeave
        pb_btn2.BackgroundImage = My.Resources.nextnormal
    End Sub
    Private Sub pb_btn2_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_btn2.MouseMove
        pb_btn2.BackgroundImage = My.Resources.nexthover
    End Sub
#End Region

End Class
