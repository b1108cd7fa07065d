Option Strict On
Option Explicit On

Partial Public Class ctr_footer
End Class
