''' <summary>
''' Holds short code constants and maps an integer id to one of them; any id without a matching case
''' gets an empty string.
''' </summary>
Public Class Utils
    Public Const FI As String = "FI"
    Public Const FJ As String = "FJ"
    Public Const FM As String = "FM"
    Public Const FP As String = "FP"

    Public Const FTPC As String = "TPC"

    Public Shared Function GetSiglaFalta(ByVal idTipoFalta As Int32) As String
        Select Case idTipoFalta
            Case 1
                Return FI
            Case 2
                Return FM
            Case 4
                Return FJ
            Case 5
                Return FP
            Case 6
                Return FTPC
            ' Id 3 also lands here, as do zero, negatives and anything above 6.
            Case Else
                Return ""
        End Select
    End Function
    
End Class
