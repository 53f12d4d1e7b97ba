Public Class Form7 ' filled by issue 8
    Inherits System.Windows.Forms.Form
End Class
