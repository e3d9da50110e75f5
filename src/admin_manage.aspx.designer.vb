Option Strict On
Option Explicit On

Partial Public Class admin_manage
End Class
