Option Strict On
Option Explicit On

Partial Public Class MiniDashGraphBlack

    Public Property TheData As String
End Class
