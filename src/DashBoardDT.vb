''' <summary>
''' Holds dashboard figures as plain auto-properties with no logic: integer counters, lists of
''' GraphCache.Info for charts, and tally dictionaries. Integers start at zero, and each list and
''' dictionary is created empty, so readers can enumerate or add without a null check. Nothing here
''' computes or cross-checks values; other code fills and reads them.
''' </summary>
Public Class DashBoardDT
    Property nAlunos As Integer
    Property nRapazes As Integer
    Property nRepetentes As Integer
    Property nEmApoio As Integer
    Property nEnsinoArticulado As Integer
    Property nEstrangeiros As Integer
    Property nPLNM As Integer

    Property nNEE As Integer
    Property numNEE_Redutor As Integer
    Property numNEE_NaoRedutor As Integer
    Property nCEI As Integer
    Property nASEA As Integer
    Property nASEB As Integer
    Property numASEOutros As Integer
    Property numAlunosDL54 As Integer


    Property nRegistosComportamento As Integer
    Property nFaltasDisciplinares As Integer
    Property nFaltasInjustificadas As Integer
    Property nMarcacoesAgenda As Integer
    Property nAcessosConsulta As Integer


    ''' <summary>
    ''' Each instance gets its own new lists, so two DashBoardDT objects share a list only if code
    ''' assigns the same one to both.
    ''' </summary>
    Property dataSourceFaltasDisciplinares As New List(Of GraphCache.Info)
    Property dataSourceFaltasPorGenero As New List(Of GraphCache.Info)
    Property dataSourceFaltasPorDisciplina As New List(Of GraphCache.Info)
    Property dataSourceFaltasPorDiaDaSemana As New List(Of GraphCache.Info)
    Property dataSourceSucesso As New List(Of GraphCache.Info)
    Property dataSourceQualidadeSucesso As New List(Of GraphCache.Info)
    Property dataSourceAusencias As New List(Of GraphCache.Info)
    Property dataSourceOutrasFaltas As New List(Of GraphCache.Info)
    Property dataSourceIndisciplina As New List(Of GraphCache.Info)
    Property dataSourceIndisciplina2 As New List(Of GraphCache.Info)
    Property dataSourceSucessoEQualidadeMerged As New List(Of GraphCache.Info)
    Property dataSourceIndisciplinaMerged As New List(Of GraphCache.Info)
    ''' <summary>
    ''' Calling Add with a key already present throws ArgumentException; the indexer overwrites the
    ''' count instead.
    ''' </summary>
    Property lEstrangeiros As New Dictionary(Of Integer, Integer)
    Property lRepetentes As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' String keys use the default comparer, so keys that differ only in case are counted
    ''' separately.
    ''' </summary>
    Property lRepetentesAno As New Dictionary(Of String, Integer)

    Property lASE As New Dictionary(Of String, Integer)
    Property lApoioNivel As New Dictionary(Of Integer, Integer)
    Property lApoioDisciplina As New Dictionary(Of String, Integer)
    Property lDL54NivelMedida As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' These three have no initializer and stay zero until set.
    ''' </summary>
    Property RTP As Integer
    Property PEI As Integer
    Property PIT As Integer

End Class
