''' <summary>
''' Groups lists of GraphCache.Info by subject (Orcamento, Receita, Despesa, Fornecedor, Saldo) and
''' by suffix, as plain read/write properties with no logic of their own. Every property is
''' initialized to its own new empty List when an Estatistica is constructed, so callers can Add to
''' any of them straight away. A list is Nothing only if a caller assigns Nothing through its
''' setter.
''' </summary>
Public Class Estatistica
    ''' <summary>
    ''' The Orcamento group has seven lists because it has two Disponibilidade lists,
    ''' DisponibilidadeCabimento and DisponibilidadeLiquidacaoReceita, where every other group has a
    ''' single Disponibilidade list.
    ''' </summary>
    Public Property dataSourceOrcamentoGeralBarras As New List(Of GraphCache.Info)
    Public Property dataSourceOrcamentoGeralCircular As New List(Of GraphCache.Info)
    Public Property dataSourceOrcamentoFonteFinanciamento As New List(Of GraphCache.Info)
    Public Property dataSourceOrcamentoRubrica As New List(Of GraphCache.Info)
    Public Property dataSourceOrcamentoDisponibilidadeCabimento As New List(Of GraphCache.Info)
    Public Property dataSourceOrcamentoDisponibilidadeLiquidacaoReceita As New List(Of GraphCache.Info)
    Public Property dataSourceOrcamentoAnalogo As New List(Of GraphCache.Info)


    ''' <summary>
    ''' Receita, Despesa, Fornecedor and Saldo each carry the same six suffixes: GeralBarras,
    ''' GeralCircular, FonteFinanciamento, Rubrica, Disponibilidade and Analogo.
    ''' </summary>
    Public Property dataSourceReceitaGeralBarras As New List(Of GraphCache.Info)
    Public Property dataSourceReceitaGeralCircular As New List(Of GraphCache.Info)
    Public Property dataSourceReceitaFonteFinanciamento As New List(Of GraphCache.Info)
    Public Property dataSourceReceitaRubrica As New List(Of GraphCache.Info)
    Public Property dataSourceReceitaDisponibilidade As New List(Of GraphCache.Info)
    Public Property dataSourceReceitaAnalogo As New List(Of GraphCache.Info)

    ''' <summary>
    ''' The initializers run once per instance, so two Estatistica objects share a list only when
    ''' one object's list is assigned into the other.
    ''' </summary>
    Public Property dataSourceDespesaGeralBarras As New List(Of GraphCache.Info)
    Public Property dataSourceDespesaGeralCircular As New List(Of GraphCache.Info)
    Public Property dataSourceDespesaFonteFinanciamento As New List(Of GraphCache.Info)
    Public Property dataSourceDespesaRubrica As New List(Of GraphCache.Info)
    Public Property dataSourceDespesaDisponibilidade As New List(Of GraphCache.Info)
    Public Property dataSourceDespesaAnalogo As New List(Of GraphCache.Info)

    Public Property dataSourceFornecedorGeralBarras As New List(Of GraphCache.Info)
    Public Property dataSourceFornecedorGeralCircular As New List(Of GraphCache.Info)
    Public Property dataSourceFornecedorFonteFinanciamento As New List(Of GraphCache.Info)
    Public Property dataSourceFornecedorRubrica As New List(Of GraphCache.Info)
    Public Property dataSourceFornecedorDisponibilidade As New List(Of GraphCache.Info)
    Public Property dataSourceFornecedorAnalogo As New List(Of GraphCache.Info)

    ''' <summary>
    ''' Like every group above, these lists are filled or replaced only by code outside this class.
    ''' </summary>
    Public Property dataSourceSaldoGeralBarras As New List(Of GraphCache.Info)
    Public Property dataSourceSaldoGeralCircular As New List(Of GraphCache.Info)
    Public Property dataSourceSaldoFonteFinanciamento As New List(Of GraphCache.Info)
    Public Property dataSourceSaldoRubrica As New List(Of GraphCache.Info)
    Public Property dataSourceSaldoDisponibilidade As New List(Of GraphCache.Info)
    Public Property dataSourceSaldoAnalogo As New List(Of GraphCache.Info)


End Class
