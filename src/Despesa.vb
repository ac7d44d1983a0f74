''' <summary>
''' Builds a composite expense view. Populate keeps the given Estatistica and, in a fixed order,
''' creates five child controls, passes each the same source through its own Populate, and adds it
''' to its own panel. The children read their own parts of the source, and this class only hands it
''' on.
''' </summary>
Public Class Despesa
    Inherits Gizmox.WebGUI.Forms.UserControl
    Dim dtSource As Estatistica

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Nothing is cleared first, so a second call adds another set of child controls to every
    ''' panel.
    ''' </summary>
    Public Sub Populate(ByVal source As Estatistica)
        dtSource = source
        MostraDespesaGeral()
        MostraDespesaFonteFinanciamento()
        MostraDespesaRubrica()
        MostraDespesaDisponivel()
        MostraDespesaAnalogo()
    End Sub
    Private Sub MostraDespesaGeral()
        Dim ucDespesaGeral As New DespesaGeral()
        ucDespesaGeral.Populate(dtSource)
        PanelGeral.Controls.Add(ucDespesaGeral)
    End Sub
    Private Sub MostraDespesaFonteFinanciamento()
        Dim ucDespesaFonteFinanciamento As New DespesaFonteFinanciamento()
        ucDespesaFonteFinanciamento.Populate(dtSource)
        PanelFonteFinanciamento.Controls.Add(ucDespesaFonteFinanciamento)
    End Sub

    Private Sub MostraDespesaRubrica()
        Dim ucDespesaRubrica As New DespesaRubrica()
        ucDespesaRubrica.Populate(dtSource)
        PanelRubrica.Controls.Add(ucDespesaRubrica)
    End Sub

    Private Sub MostraDespesaDisponivel()
        Dim ucDespesaDisponivel As New DespesaDisponivel()
        ucDespesaDisponivel.Populate(dtSource)
        PanelDisponivel.Controls.Add(ucDespesaDisponivel)
    End Sub

    Private Sub MostraDespesaAnalogo()
        Dim ucDespesaAnalogo As New DespesaAnalogo()
        ucDespesaAnalogo.Populate(dtSource)
        PanelAnalogo.Controls.Add(ucDespesaAnalogo)
    End Sub
End Class
