Public Class Form2 ' filled by issue 5
    Inherits System.Windows.Forms.Form
End Class
