Option Strict On
Option Explicit On


Partial Public Class GaugeGraphBlack

    Public Property Titutlo As String
    Public Property TheEmptyData As String
    Public Property TheData As String
    Public Property TheTooltip As String
    Public Property MixRedLine As Integer
End Class
