''' <summary>
''' Keeps the given Estatistica in dtSource, then passes it to the Populate of five child controls
''' in a fixed order, so every section renders from the same shared statistics object.
''' </summary>
Public Class EstatisticaContabilidade
    Private dtSource As Estatistica

    Public Sub Populate(ByVal source As Estatistica)

        dtSource = source
        MostraOrcamento()
        MostraReceita()
        MostraDespesa()
        MostraFornecedor()
        MostraSaldo()

    End Sub

    Private Sub MostraOrcamento()
        ctrOrcamento.Populate(dtSource)
    End Sub

    Private Sub MostraReceita()
        ctrReceita.Populate(dtSource)
    End Sub

    Private Sub MostraDespesa()
        ctrDespesa.Populate(dtSource)
    End Sub

    Private Sub MostraFornecedor()
        ctrFornecedor.Populate(dtSource)
    End Sub

    Private Sub MostraSaldo()
        ctrSaldo.Populate(dtSource)
    End Sub

End Class
