Option Strict On
Option Explicit On


Partial Public Class MultipleBarGraphBlack

    Public Property Titutlo As String
    Public Property TheData As String
    Public Property style As String
End Class
