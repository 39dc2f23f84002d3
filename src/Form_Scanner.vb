Public Class Form_Scanner
    Inherits Form
End Class
