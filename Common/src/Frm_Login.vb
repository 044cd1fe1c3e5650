''' <summary>
''' Declares the login form class, adding no members or handlers here.
''' </summary>
Public Class Frm_Login

End Class
