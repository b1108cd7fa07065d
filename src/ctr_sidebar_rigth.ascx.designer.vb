Option Strict On
Option Explicit On

Partial Public Class ctr_sidebar_rigth
End Class
