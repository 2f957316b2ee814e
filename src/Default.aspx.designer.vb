Option Strict On
Option Explicit On


Partial Public Class WebForm1

End Class
