''' <summary>
''' Pairs a setter and getter over one Boolean value kept by the implementer.
''' </summary>
Public Interface IPreferences

    Sub SetNaoMostrarAoEntrar(ByVal val As Boolean)
    Function GetNaoMostrarAoEntrar() As Boolean

End Interface
