Imports System.Text
Imports System.Windows.Forms
Imports Gizmox.WebGUI.Forms.Hosts
Imports Xunit

''' <summary>
''' The accounting control as a host program uses it: EstatisticaContabilidade filled from an
''' Estatistica, and the chart images read back from its chart controls.
''' </summary>
Public Class EstatisticaTests

    ' Each chart's page under WebComponent/Graph/ and the Estatistica list it shows, in the order
    ' each chart control's GetImagensPNG returns them (bar before donut, Cabimento before Liquidacao).
    Private Shared ReadOnly Charts As String(,) = {
        {"Orcamento/SingleBarGraphGeral.aspx", "OrcamentoGeralBarras"}, {"Orcamento/DonutGraphGeral.aspx", "OrcamentoGeralCircular"},
        {"Orcamento/ComboGraphFonteFinanciamento.aspx", "OrcamentoFonteFinanciamento"}, {"Orcamento/SingleBarGraphRubrica.aspx", "OrcamentoRubrica"},
        {"Orcamento/SingleBarGraphDisponibilidadeCabimento.aspx", "OrcamentoDisponibilidadeCabimento"},
        {"Orcamento/SingleBarGraphDisponibilidadeLiquidacao.aspx", "OrcamentoDisponibilidadeLiquidacaoReceita"}, {"Orcamento/SingleBarGraphAnalogo.aspx", "OrcamentoAnalogo"},
        {"Receita/SingleBarGraphReceitaGeral.aspx", "ReceitaGeralBarras"}, {"Receita/DonutGraphReceitaGeral.aspx", "ReceitaGeralCircular"},
        {"Receita/ComboGraphReceitaFonteFinanciamento.aspx", "ReceitaFonteFinanciamento"}, {"Receita/SingleBarGraphReceitaRubrica.aspx", "ReceitaRubrica"},
        {"Receita/SingleBarGraphReceitaReceitaDisponibilidade.aspx", "ReceitaDisponibilidade"}, {"Receita/SingleBarGraphReceitaAnalogo.aspx", "ReceitaAnalogo"},
        {"Despesa/SingleBarGraphDespesaGeral.aspx", "DespesaGeralBarras"}, {"Despesa/DonutGraphDespesaGeral.aspx", "DespesaGeralCircular"},
        {"Despesa/ComboGraphDespesaFonteFinanciamento.aspx", "DespesaFonteFinanciamento"}, {"Despesa/SingleBarGraphDespesaRubrica.aspx", "DespesaRubrica"},
        {"Despesa/SingleBarGraphReceitaDespesaDisponibilidade.aspx", "DespesaDisponibilidade"}, {"Despesa/SingleBarGraphDespesaAnalogo.aspx", "DespesaAnalogo"},
        {"Fornecedor/SingleBarGraphFornecedorGeral.aspx", "FornecedorGeralBarras"}, {"Fornecedor/DonutGraphFornecedorGeral.aspx", "FornecedorGeralCircular"},
        {"Fornecedor/ComboGraphFornecedorFonteFinanciamento.aspx", "FornecedorFonteFinanciamento"}, {"Fornecedor/SingleBarGraphFornecedorRubrica.aspx", "FornecedorRubrica"},
        {"Fornecedor/SingleBarGraphFornecedorDisponibilidade.aspx", "FornecedorDisponibilidade"}, {"Fornecedor/SingleBarGraphFornecedorAnalogo.aspx", "FornecedorAnalogo"},
        {"Saldo/SingleBarGraphSaldoGeral.aspx", "SaldoGeralBarras"}, {"Saldo/DonutGraphSaldoGeral.aspx", "SaldoGeralCircular"},
        {"Saldo/ComboGraphSaldoFonteFinanciamento.aspx", "SaldoFonteFinanciamento"}, {"Saldo/SingleBarGraphSaldoRubrica.aspx", "SaldoRubrica"},
        {"Saldo/SingleBarGraphSaldoDisponibilidade.aspx", "SaldoDisponibilidade"}, {"Saldo/SingleBarGraphSaldoAnalogo.aspx", "SaldoAnalogo"}}

    Private Shared Function Pages() As List(Of String)
        Return Enumerable.Range(0, Charts.GetLength(0)).Select(Function(i) Charts(i, 0)).ToList()
    End Function

    ''' <summary>
    ''' An Estatistica whose every list holds one entry named after the list, filled into a new control.
    ''' </summary>
    Private Shared Function Populated(ByRef source As Estatistica) As EstatisticaContabilidade
        Db.Prepare()
        source = New Estatistica
        For Each p In GetType(Estatistica).GetProperties()
            p.SetValue(source, New List(Of GraphCache.Info) From {New GraphCache.Info With {.SerieName = p.Name}})
        Next
        Dim control As New EstatisticaContabilidade()
        control.Populate(source)
        Return control
    End Function

    ''' <summary>
    ''' Every chart box under c with its tab (the TabPage name less "tp") and its chart control (the
    ''' nearest one with GetImagensPNG).
    ''' </summary>
    Private Shared Iterator Function Boxes(c As Control, Optional tab As String = Nothing, Optional leaf As Control = Nothing) As IEnumerable(Of (Tab As String, Leaf As Control, Box As AspPageBox, Page As String, Id As String))
        If TypeOf c Is TabPage Then tab = c.Name.Substring(2)
        If c.GetType().GetMethod("GetImagensPNG") IsNot Nothing Then leaf = c
        If TypeOf c Is AspPageBox Then
            Dim path = DirectCast(c, AspPageBox).Path.Split({"WebComponent/Graph/", "?ID_Graf="}, StringSplitOptions.None)
            Yield (tab, leaf, DirectCast(c, AspPageBox), path(1), path(2))
        End If
        For Each child As Control In c.Controls
            For Each b In Boxes(child, tab, leaf)
                Yield b
            Next
        Next
    End Function

    <Fact>
    Public Sub PopulateStoresEveryChartOfTheFiveTabsAndPointsItsBoxAtItsPage()
        Dim source As Estatistica = Nothing
        Dim found = Boxes(Populated(source)).ToList()

        Assert.Equal({"Orcamento", "Receita", "Despesa", "Fornecedor", "Saldo"}, found.Select(Function(f) f.Tab).Distinct())
        Assert.Equal(25, found.Select(Function(f) f.Leaf).Distinct().Count())
        ' Each page once, under the folder of its own tab.
        Assert.Equal(Pages().OrderBy(Function(p) p), found.Select(Function(f) f.Page).OrderBy(Function(p) p))
        For Each f In found
            Assert.StartsWith(f.Tab & "/", f.Page)
            Dim g = SessionH.GrafSession(f.Id)
            Dim list = GetType(Estatistica).GetProperty("dataSource" & Charts(Pages().IndexOf(f.Page), 1)).GetValue(source)
            Assert.Same(list, g.DataSource)
            Assert.Equal({f.Box.Width, f.Box.Height}, {g.GWidth, g.GHeight})
            Assert.EndsWith("(€)", g.Titutlo)
            Assert.Matches("^(colors|slices): ?\[", g.Cor)
        Next
    End Sub

    <Fact>
    Public Sub GetImagensPNGReturnsEachChartsStoredImageInOrderAndNothingWithoutOne()
        Dim source As Estatistica = Nothing
        Dim found = Boxes(Populated(source)).ToList()
        ' The pages send each drawn chart back as a data URL (here the bytes of the page's name); the
        ' donuts have sent none.
        Dim image As Func(Of String, String) = Function(page) If(page.Contains("/Donut"), Nothing, page)
        For Each f In found
            If image(f.Page) IsNot Nothing Then SessionH.GrafSession(f.Id).ImagemBase64Url = "data:image/png;base64," & Convert.ToBase64String(Encoding.UTF8.GetBytes(f.Page))
        Next

        For Each leaf In found.GroupBy(Function(f) f.Leaf)
            Dim expected = leaf.Select(Function(f) f.Page).OrderBy(Function(p) Pages().IndexOf(p)).Select(image)
            Dim actual As List(Of Byte()) = CObj(leaf.Key).GetImagensPNG()
            Assert.Equal(expected, actual.Select(Function(b) If(b Is Nothing, Nothing, Encoding.UTF8.GetString(b))))
        Next
    End Sub

End Class
