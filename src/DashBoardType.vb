''' <summary>
''' Three members, implicitly numbered 0, 1 and 2 in declared order.
''' </summary>
Public Enum DashBoardType
    Direcao
    DT
    Docente
End Enum
