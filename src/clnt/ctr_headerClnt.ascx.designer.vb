Option Strict On
Option Explicit On

Partial Public Class ctr_headerClnt
End Class
