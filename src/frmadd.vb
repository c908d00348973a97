' SKELETON (issue 10): replace with the real form.
Public Class frmadd
    Inherits Form
    Friend WithEvents btnAddToTicker As New Button()
End Class
