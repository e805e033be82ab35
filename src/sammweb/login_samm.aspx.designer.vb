Option Strict On
Option Explicit On


Partial Public Class images_login_samm
End Class
