Option Strict On
Option Explicit On


Partial Public Class WebUserControl1
End Class
