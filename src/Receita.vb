''' <summary>
''' Builds the revenue view: Populate stores the given Estatistica, then creates five child
''' controls, fills each from that same source and adds each to its own panel. The Mostra methods
''' read dtSource, so they depend on Populate having set it before they run.
''' </summary>
Public Class Receita
    Private dtSource As Estatistica

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Each call adds a new child to every panel without removing earlier ones, so a second call
    ''' leaves two controls in each panel.
    ''' </summary>
    Public Sub Populate(source As Estatistica)
        Me.dtSource = source

        MostraReceitaGeral()

        MostraReceitaFonteFinanciamento()

        MostraReceitaRubrica()

        MostraReceitaDisponivel()

        MostraReceitaAnalogo()

    End Sub

    Private Sub MostraReceitaGeral()
        Dim receitageral As New ReceitaGeral

        receitageral.Populate(Me.dtSource)

        Me.PanelGeral.Controls.Add(receitageral)
    End Sub

    Private Sub MostraReceitaFonteFinanciamento()
        Dim usercontrol As New ReceitaFonteFinanciamento

        usercontrol.Populate(Me.dtSource)

        Me.PanelFonteFinanciamento.Controls.Add(usercontrol)
    End Sub

    Private Sub MostraReceitaRubrica()
        Dim usercontrol As New ReceitaRubrica

        usercontrol.Populate(Me.dtSource)

        Me.PanelRubrica.Controls.Add(usercontrol)
    End Sub

    Private Sub MostraReceitaDisponivel()
        Dim usercontrol As New ReceitaDisponivel

        usercontrol.Populate(Me.dtSource)

        Me.PanelDisponivel.Controls.Add(usercontrol)
    End Sub

    Private Sub MostraReceitaAnalogo()
        Dim usercontrol As New ReceitaAnalogo

        usercontrol.Populate(Me.dtSource)

        Me.PanelAnalogo.Controls.Add(usercontrol)
    End Sub


End Class
