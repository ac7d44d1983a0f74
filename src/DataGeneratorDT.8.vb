Partial Public Class DataGeneratorDT

End Class
