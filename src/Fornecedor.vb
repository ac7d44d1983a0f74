''' <summary>
''' Fills a parent view with five child views built from one Estatistica source, each child placed
''' in its own panel. Populate stores the source in dtSource, and each Mostra method then creates
''' one child, passes it dtSource through the child's own Populate, and adds it to the matching
''' panel. The panels are never cleared, so calling Populate again stacks a second set of children.
''' </summary>
Public Class Fornecedor

    Private dtSource As Estatistica

    Public Sub New()

        InitializeComponent()

    End Sub

    Public Sub Populate(ByVal source As Estatistica)
        dtSource = source

        ' The Mostra methods read dtSource instead of taking a parameter, so the assignment above
        ' must come before them.
        MostraFornecedorGeral()
        MostraFornecedorFonteFinanciamento()
        MostraFornecedorRubrica()
        MostraFornecedorDisponivel()
        MostraFornecedorAnalogo()
    End Sub
    Private Sub MostraFornecedorGeral()

        Dim FornecedorGeral As New FornecedorGeral
        FornecedorGeral.Populate(dtSource)
        PanelGeral.Controls.Add(FornecedorGeral)
    End Sub
    Private Sub MostraFornecedorFonteFinanciamento()

        Dim FornecedorGeral As New FornecedorFonteFinanciamento
        FornecedorGeral.Populate(dtSource)
        PanelFonteFinanciamento.Controls.Add(FornecedorGeral)
    End Sub
    Private Sub MostraFornecedorRubrica()

        Dim FornecedorGeral As New FornecedorRubrica
        FornecedorGeral.Populate(dtSource)
        PanelRubrica.Controls.Add(FornecedorGeral)
    End Sub
    Private Sub MostraFornecedorDisponivel()

        Dim FornecedorGeral As New FornecedorDisponivel
        FornecedorGeral.Populate(dtSource)
        PanelDisponivel.Controls.Add(FornecedorGeral)
    End Sub
    Private Sub MostraFornecedorAnalogo()

        Dim FornecedorGeral As New FornecedorAnalogo
        FornecedorGeral.Populate(dtSource)
        PanelAnalogo.Controls.Add(FornecedorGeral)
    End Sub

End Class
