' SKELETON (issue 11): replace with the real form.
Public Class frmpro
    Inherits Form
End Class
