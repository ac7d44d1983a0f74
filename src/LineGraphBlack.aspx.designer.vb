Option Strict On
Option Explicit On


Partial Public Class LineGraphBlack

    Public Property Titutlo As String
    Public Property TheData As String

End Class
