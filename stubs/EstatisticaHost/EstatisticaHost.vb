' Example of the program that hosts the accounting control, which nothing in this project creates.
' It does the host's part and no more: the UI thread gets the launcher's HttpContext with a session
' (the charts keep their data there), an Estatistica is built from a few values, and
' EstatisticaContabilidade, filled from it, is shown in a window.
Imports System.Drawing
Imports System.Windows.Forms
Imports galnevex.Dashboard

Public Module EstatisticaHost

    <STAThread>
    Public Sub Main()
        System.Web.HttpContext.Current = Launcher.NewHttpContext()

        Dim dados As New Estatistica
        dados.dataSourceOrcamentoGeralBarras.AddRange({Serie("Receita", "Previsto", 150000, "Corrigido", 162500), Serie("Despesa", "Previsto", 148000, "Corrigido", 160000)})
        dados.dataSourceOrcamentoGeralCircular.AddRange({Serie("Receita", "Valor", 162500), Serie("Despesa", "Valor", 160000)})
        dados.dataSourceReceitaGeralBarras.AddRange({Serie("Liquidada", "Valor", 98000), Serie("Recebida", "Valor", 91250.5)})
        dados.dataSourceDespesaRubrica.AddRange({Serie("Pessoal", "Valor", 61000), Serie("Aquisição de bens", "Valor", 23400), Serie("Serviços", "Valor", 17850)})
        dados.dataSourceSaldoGeralCircular.AddRange({Serie("Disponível", "Valor", 12500), Serie("Comprometido", "Valor", 4100)})

        Dim contabilidade As New EstatisticaContabilidade With {.Dock = DockStyle.Fill}
        contabilidade.Populate(dados)

        Dim janela As New Form With {.Text = "Estatística de contabilidade", .Size = New Size(1040, 760)}
        janela.Controls.Add(contabilidade)
        Application.Run(janela)
    End Sub

    ''' <summary>
    ''' One series: its name, then pairs of column name and value.
    ''' </summary>
    Private Function Serie(nome As String, ParamArray colunas() As Object) As GraphCache.Info
        Dim info As New GraphCache.Info With {.SerieName = nome}
        For i = 0 To colunas.Length - 2 Step 2
            info.DicValues.Add(colunas(i), colunas(i + 1))
        Next
        Return info
    End Function

End Module
