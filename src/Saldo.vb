' Shows one Estatistica as five sub-views, each in its own panel. Populate stores the source, then
' in a fixed order builds each sub-control, populates it with that same source and adds it to its
' panel. GraphCashe and its nested Info only hold values and have no behavior.
Imports InovarMais
Imports InovarMais.Core
Imports Gizmox.WebGUI.Forms

Public Class Saldo
    Inherits Gizmox.WebGUI.Forms.UserControl

    ''' <summary>
    ''' Populate assigns this before the Mostra methods run, because each of them reads it.
    ''' </summary>
    Dim dtSource As Estatistica 


    Sub New()

        ' This call is required by the Web Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The panels are never cleared, so each call adds a new child control to every panel. Calling
    ''' this twice leaves two copies of each sub-view.
    ''' </summary>
    Public Sub Populate(source As Estatistica)
        dtSource = source
        MostraSaldoGeral()
        MostraSaldoFonteFinanciamento()
        MostraSaldoRubrica()
        MostraSaldoDisponivel()
        MostraSaldoAnalogo()
    End Sub

    Private Sub MostraSaldoGeral()
        Dim userControl As New SaldoGeral()
        userControl.Populate(dtSource)
        PanelGeral.Controls.Add(userControl)
    End Sub

    Private Sub MostraSaldoFonteFinanciamento()
        Dim userControl As New SaldoFonteFinanciamento()
        userControl.Populate(dtSource)
        PanelFonteFinanciamento.Controls.Add(userControl)
    End Sub

    Private Sub MostraSaldoRubrica()
        Dim userControl As New SaldoRubrica()
        userControl.Populate(dtSource)
        PanelRubrica.Controls.Add(userControl)
    End Sub

    Private Sub MostraSaldoDisponivel()
        Dim userControl As New SaldoDisponivel()
        userControl.Populate(dtSource)
        PanelDisponivel.Controls.Add(userControl)
    End Sub

    Private Sub MostraSaldoAnalogo()
        Dim userControl As New SaldoAnalogo()
        userControl.Populate(dtSource)
        PanelAnalogo.Controls.Add(userControl)
    End Sub

End Class

Public Class GraphCashe
	Public Property GWidth As Integer
    Public Property GHeight As Integer
    Public Property Titutlo As String
    Public Property Cor As String
    Public Property RedLine As Integer
    Public Property DataSource As List(Of Info)
	
	Public Class Info
        Public Property RedLine As Integer
        Public Property FieldName As String
        Public Property SerieName As String
        Public Property Value As Double()
        ''' <summary>
        ''' Both dictionaries are created with each Info, so they start empty rather than Nothing.
        ''' </summary>
        Public Property DicValues As New Dictionary(Of String, Double)
        Public Property DicValues2 As New Dictionary(Of String, String)
        Public Property Tooltip As String
    End Class

    Public Property ImagemBase64Url As String

End Class
