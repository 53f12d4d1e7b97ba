Public Class Form9 ' filled by issue 6
    Inherits System.Windows.Forms.Form
End Class
