''' <summary>
''' Objeto que mantem/transporta as configurações de um diagrama gerado no DashBoard
''' </summary>
Public Class GraphCache
    Public Property GWidth As Integer
    Public Property GHeight As Integer
    Public Property Titutlo As String
    ''' <summary>
    ''' Colour option of the accounting charts, e.g. "colors:['#123456']".
    ''' </summary>
    Public Property Cor As String
    Public Property RedLine As Integer
    Public Property DontSort As Boolean
    ''' <summary>
    ''' RepetentesDT fills only SerieName and DicValues on each entry.
    ''' </summary>
    Public Property DataSource As List(Of Info)

    Public Class Info
        Public Property RedLine As Integer
        Public Property FieldName As String
        Public Property SerieName As String
        Public Property Value As Double()
        ''' <summary>
        ''' Both dictionaries start empty, so they are Nothing only if a caller assigns Nothing to
        ''' them.
        ''' </summary>
        Public Property DicValues As New Dictionary(Of String, Double)
        Public Property DicValues2 As New Dictionary(Of String, String)
        Public Property Tooltip As String
    End Class

    ''' <summary>
    ''' The drawn chart as a data URL, sent back by the chart page.
    ''' </summary>
    Public Property ImagemBase64Url As String

End Class
