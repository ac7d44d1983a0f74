Option Strict On
Option Explicit On


Partial Public Class DonutGraphBlack

    Public Property Titutlo As String
    Public Property TheData As String
    Public Property Cor As String
    Public Property Column1 As String = "'string', 'element'"
    Public Property Column2 As String = "'number', 'value'"

End Class
