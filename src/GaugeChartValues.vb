''' <summary>
''' Holds an integer value and an integer red line for a gauge.
''' </summary>
Public Class GaugeChartValues

        Public Property redLine As Integer
        Public Property value As Integer

End Class
