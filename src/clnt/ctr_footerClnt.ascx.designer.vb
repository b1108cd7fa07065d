Option Strict On
Option Explicit On

Partial Public Class ctr_footerClnt
End Class
