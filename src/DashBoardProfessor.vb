' Holds dashboard figures for a list of class groups (Turma) and totals them on demand. It also
' exposes settable counts, dates, graph data lists, and per-period flags with tooltips, none of
' which this class assigns itself. The totals and per-group percentages are computed from lTurmas
' each time they are called, so they reflect the list's contents at that moment. The last three
' methods store and read a per-user dictionary of Boolean flags through NewModelPersistence, under
' a key built from the user name.
Imports InovarDal
Imports InovarMais.Core.Extensions
Imports InovarMais.Core


Public Class DashBoardProfessor

    Public Function nAlunos() As Integer
        ' Sums each group's numAlunos, which counts only numMulheres plus numHomens. Groups of
        ' 12+10 and 8+9 give 39.
        Return lTurmas.Sum(Function(x) x.numAlunos())
    End Function

    Public Function nRapazes() As Integer
        Return lTurmas.Sum(Function(x) x.numHomens)
    End Function

    Public Function nPLNM() As Integer
        Return lTurmas.Sum(Function(x) x.numPLNM)
    End Function

    Public Function nNEE() As Integer
        Return lTurmas.Sum(Function(x) x.numNEE)
    End Function

    Public Function nEstrangeiros() As Integer
        Return lTurmas.Sum(Function(x) x.numEstrangeiros)
    End Function

    Public Function nCEI() As Integer
        Return lTurmas.Sum(Function(x) x.numCEI)
    End Function

    Public Function nASEA() As Integer
        Return lTurmas.Sum(Function(x) x.numASEA)
    End Function

    Public Function nASEB() As Integer
        Return lTurmas.Sum(Function(x) x.numASEB)
    End Function

    ''' <summary>
    ''' Counts list entries, so a group added twice is counted twice.
    ''' </summary>
    Public Function nTurmas() As Integer
        Return lTurmas.Count
    End Function

    ''' <summary>
    ''' Counts distinct idAno values. Three groups with idAno 7, 7 and 8 give 2.
    ''' </summary>
    Public Function nAnos() As Integer
        Return lTurmas.Select(Function(x) x.idAno).Distinct().Count()
    End Function

    Property Semestres As Boolean

    Property nApoios As Integer
    Property nCargos As Integer

    Property dataSumariosEmFalta As DateTime
    Property nSumariosEmFalta As Integer
    Property nFaltas As Integer
    Property nAtividadesPAA As Integer


    Property dataDeCalculoCumprimentoDeAulas As DateTime
    ''' <summary>
    ''' These lists are created when the object is constructed, so they start empty rather than
    ''' Nothing unless a caller replaces them.
    ''' </summary>
    Property dataSourceCumprimentoAulas As New List(Of GraphCache.Info)
    Property dataSourceAtividadesPAA As New List(Of GraphCache.Info)

    Public Property dataSourceSucesso As New List(Of GraphCache.Info)
    ''' <summary>
    ''' Plain stored values. Callers must fill these flags and tooltips, and they are not derived
    ''' from dataSourceSucesso here.
    ''' </summary>
    Property sucessoSubuiu1P As Boolean
    Property sucessoSubuiu2P As Boolean
    Property sucessoSubuiu3P As Boolean
    Property sucessoSubuiu1PTooltip As String
    Property sucessoSubuiu2PTooltip As String
    Property sucessoSubuiu3PTooltip As String

    Public Property dataSourceQualidadeSucesso As New List(Of GraphCache.Info)
    Property sucessoQualidadeSubuiu1P As Boolean
    Property sucessoQualidadeSubuiu2P As Boolean
    Property sucessoQualidadeSubuiu3P As Boolean
    Property sucessoQualidadeSubuiu1PTooltip As String
    Property sucessoQualidadeSubuiu2PTooltip As String
    Property sucessoQualidadeSubuiu3PTooltip As String

    Property dataSourceAusencias As New List(Of GraphCache.Info)
    Property ausenciasAumentou1P As Boolean
    Property ausenciasAumentou2P As Boolean
    Property ausenciasAumentou3P As Boolean
    Property ausenciasAumentou1PTooltip As String
    Property ausenciasAumentou2PTooltip As String
    Property ausenciasAumentou3PTooltip As String

    Property dataSourceOutrasFaltas As New List(Of GraphCache.Info)
    Property outrasFaltasAumentou1P As Boolean
    Property outrasFaltasAumentou2P As Boolean
    Property outrasFaltasAumentou3P As Boolean
    Property outrasFaltasAumentou1PTooltip As String
    Property outrasFaltasAumentou2PTooltip As String
    Property outrasFaltasAumentou3PTooltip As String

    Property dataSourceIndisciplina As New List(Of GraphCache.Info)
    Property indisciplinaAumentou1P As Boolean
    Property indisciplinaAumentou2P As Boolean
    Property indisciplinaAumentou3P As Boolean
    Property indisciplinaAumentou1PTooltip As String
    Property indisciplinaAumentou2PTooltip As String
    Property indisciplinaAumentou3PTooltip As String

    Property dataSourceIndisciplina2 As New List(Of GraphCache.Info)
    Property indisciplina2Aumentou1P As Boolean
    Property indisciplina2Aumentou2P As Boolean
    Property indisciplina2Aumentou3P As Boolean
    Property indisciplina2Aumentou1PTooltip As String
    Property indisciplina2Aumentou2PTooltip As String
    Property indisciplina2Aumentou3PTooltip As String

    ''' <summary>
    ''' Starts empty. Then every sum and nAnos return 0.
    ''' </summary>
    Property lTurmas As New List(Of Turma)

    Public Class Turma
        Property idTurma As Integer
        Property profissional As Boolean

        ''' <summary>
        ''' Only the id and the flag are set here. Every count starts at 0 until assigned.
        ''' </summary>
        Public Sub New(idTurma As Integer, profissional As Boolean)
            Me.idTurma = idTurma
            Me.profissional = profissional
        End Sub

        Property nomeTurmaEscola As String
        Property idAno As Integer

        ''' <summary>
        ''' Recomputed on every call, so the percentage methods always divide by the current sum.
        ''' </summary>
        Function numAlunos() As Integer
            Return numMulheres + numHomens
        End Function

        Property numMulheres As Integer
        Property numHomens As Integer
        Property numEstrangeiros As Integer
        Property numPLNM As Integer
        Property numNEE As Integer
        Property numCEI As Integer
        Property numASEA As Integer
        Property numASEB As Integer

        Function percMulheres() As Integer
            ' With non-negative counts, a nonzero numMulheres makes numAlunos nonzero, so this
            ' guard also prevents division by zero. "/" on Integers yields a Double, so nothing is
            ' truncated before rounding. For example, 13 of 25 gives 1300/25 = 52.
            If numMulheres = 0 Then Return 0
            ' A midpoint rounds upward. For example, 1 of 8 gives 12.5, which becomes 13, and the
            ' other 7 of 8 give 87.5, which becomes 88. The pair therefore sums to 101, so
            ' percentages are not forced to total 100.
            Return CInt(Math.Round(numMulheres * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Function percHomens() As Integer
            If numHomens = 0 Then Return 0
            Return CInt(Math.Round(numHomens * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Function percEstrangeiros() As Integer
            ' Here the guard checks the total, so an empty group reports 0% instead of dividing by
            ' zero.
            If numAlunos() = 0 Then Return 0
            Return CInt(Math.Round(numEstrangeiros * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Function percPLNM() As Integer
            If numAlunos() = 0 Then Return 0
            Return CInt(Math.Round(numPLNM * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Function percNEE() As Integer
            If numAlunos() = 0 Then Return 0
            Return CInt(Math.Round(numNEE * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Function percCEI() As Integer
            If numAlunos() = 0 Then Return 0
            Return CInt(Math.Round(numCEI * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Function percASEA() As Integer
            If numAlunos() = 0 Then Return 0
            Return CInt(Math.Round(numASEA * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Function percASEB() As Integer
            If numAlunos() = 0 Then Return 0
            Return CInt(Math.Round(numASEB * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function

        ''' <summary>
        ''' Per-group graph lists, filled by callers and independent of the class-level lists of the
        ''' same kind.
        ''' </summary>
        Property dataSourceAbsentismoPorDisciplina As New List(Of GraphCache.Info)
        Property dataSourceAbsentismoPorPeriodo As New List(Of GraphCache.Info)

        Property numRegistosComportamento As Integer
        Property numFaltasDisciplinares As Integer
        Property numAcoesDisciplinares As Integer

        Public Property dataSourceSucesso As New List(Of GraphCache.Info)
        Public Property dataSourceQualidadeSucesso As New List(Of GraphCache.Info)
        Public Property dataSourceMergedSucesso As New List(Of GraphCache.Info)
    End Class

    Public Function GetConfigEscolas(userName As String) As Dictionary(Of String, Boolean)
        ' Reads the dictionary stored under the user's key. If deserialization returns Nothing, an
        ' empty dictionary is returned instead, so callers never have to check for Nothing.
        Dim _lV As Dictionary(Of String, Boolean) = NewModelPersistence.DeSerializeModel(Of Dictionary(Of String, Boolean))(GetKeyPreferencias(userName))
        If _lV Is Nothing Then
            _lV = New Dictionary(Of String, Boolean)
        End If

        Return _lV
    End Function

    Public Function GetKeyPreferencias(name As String) As String
        ' Builds the key as "TurmasVisiveisDashBoardDocente#" followed by the name. For "user1",
        ' that gives "TurmasVisiveisDashBoardDocente#user1".
        Return "{0}#{1}".FormatWith("TurmasVisiveisDashBoardDocente", name)
    End Function

    Public Sub SaveVisibilidade(lV As Dictionary(Of String, Boolean), userName As String)
        ' Writes under the same key that GetConfigEscolas reads, so a save and a later read only
        ' match when both use the same userName.
        NewModelPersistence.SerializeModel(lV, GetKeyPreferencias(userName))
    End Sub


End Class
