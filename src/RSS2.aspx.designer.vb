Option Strict On
Option Explicit On


Partial Public Class RSS
End Class
