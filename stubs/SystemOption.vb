' Stand-in for the mail server's administration library (see README.md): frmDKSetup creates a
' SystemOption and calls nothing on it.
Public Class SystemOption
End Class
