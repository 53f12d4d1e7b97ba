Public Class acmapper_Form1 ' filled by issue 7
    Inherits System.Windows.Forms.Form
End Class
