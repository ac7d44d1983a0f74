' Holds the figures shown on a supervisor's dashboard and keeps per-user settings for which of its
' classes are visible. Per-class counts live in Turma objects collected in lTurmas, and most
' school-wide totals are recomputed from that list on every call. The remaining counts, graph
' series and breakdown dictionaries are plain properties that whoever builds the object must fill.
' The configs region saves and loads a name-to-Boolean map through NewModelPersistence, under a
' key built from the user name.
Imports GalmelioDal.Dashboard_Supervisor_Dao
Imports GalmelioDal.Dashboard_Supervisor_helper
Imports RestSharp
Imports GalmelioMais.Core
Imports InovarMais.Core.Extensions
Public Class DashBoardSupervisor

    Public Sub New()

    End Sub
    ' estatisticas do utilizador
    Public Function numAlunos() As Integer
        ' Sums each class's numAlunos, which is women plus men. An empty lTurmas gives 0, and the
        ' result always reflects the list's current contents. If lTurmas is reassigned to Nothing,
        ' this and every other total below throws.
        Return lTurmas.Select(Function(x) x.numAlunos).Sum
    End Function
    Public Function numRapazes() As Integer
        ' Totals numHomens across all classes.
        Return lTurmas.Select(Function(x) x.numHomens).Sum
    End Function
    ''' <summary>
    ''' Unlike the summed totals, numRepetentes and numEmApoio are stored values that are not
    ''' derived from lTurmas, so they stay 0 unless set.
    ''' </summary>
    Public Property numRepetentes As Integer
    Public Property numEmApoio As Integer
    Public Function numEstrangeiros() As Integer
        Return lTurmas.Select(Function(x) x.numEstrangeiros).Sum
    End Function
    Public Function numPLNM() As Integer
        Return lTurmas.Select(Function(x) x.numPLNM).Sum
    End Function
    Public Function numNEE() As Integer
        Return lTurmas.Select(Function(x) x.numNEE).Sum
    End Function
    Public Function numNEE_Redutores() As Integer
        Return lTurmas.Select(Function(x) x.numNEE_Redutor).Sum
    End Function
    Public Function numNEE_NaoRedutores() As Integer
        Return lTurmas.Select(Function(x) x.numNEE_NaoRedutor).Sum
    End Function
    Public Function numCEI() As Integer
        Return lTurmas.Select(Function(x) x.numCEI).Sum
    End Function
    Public Function numASE() As Integer
        ' Adds A, B and Outros within each class before summing. For example, classes with (3,2,1)
        ' and (0,1,0) give 7. numASEA() plus numASEB() leaves out Outros, so it can be smaller
        ' than this total.
        Return lTurmas.Select(Function(x) x.numASEA + x.numASEB + x.numASEOutros).Sum
    End Function
    Public Function numASEA() As Integer
        Return lTurmas.Select(Function(x) x.numASEA).Sum
    End Function
    Public Function numASEB() As Integer
        Return lTurmas.Select(Function(x) x.numASEB).Sum
    End Function
    'DL54
    Public Property numAlunosDL54 As Integer
    'Privilegios
    Public Property numEscolas As Integer
    Public Function numTurmas() As Integer
        ' Counts list entries, so a class added twice is counted twice here and in every summed
        ' total.
        Return lTurmas.Count
    End Function
    Public Property numDocentes As Integer
    Public Property numCurriculos As Integer

    'Publico Alvo
    Public Property numCreche As Integer
    Public Property numPre As Integer
    Public Property num1Ciclo As Integer
    Public Property num2Ciclo As Integer
    Public Property num3Ciclo As Integer
    Public Property numSecundario As Integer
    Public Property numVocacional As Integer
    Public Property numCEF As Integer
    Public Property numProfissional As Integer

    Public Function numFaltasDisciplinares() As Integer
        Return lTurmas.Select(Function(x) x.numFaltasDisciplinares).Sum
    End Function
    Public Function numRegistosComportamento_Negativo() As Integer
        Return lTurmas.Select(Function(x) x.numRegistosComportamento_negativo).Sum
    End Function
    Public Function numRegistosComportamento_Positivo() As Integer
        Return lTurmas.Select(Function(x) x.numRegistosComportamento_positivo).Sum
    End Function
    Public Function numAcoesDisciplinares() As Integer
        Return lTurmas.Select(Function(x) x.numAcoesDisciplinares).Sum
    End Function

    ' estatisticas do utilizador END

#Region "Faltas/Sumarios"
    ''' <summary>
    ''' Stored values with no link to lTurmas, to be filled by the caller.
    ''' </summary>
    Public Property dataSumariosEmFalta As DateTime
    Public Property numSumariosEmFalta As Integer
    Public Property numFaltas As Integer

    ''' <summary>
    ''' These lists start empty rather than Nothing, so graph bindings can read them before any data
    ''' is loaded.
    ''' </summary>
    Public Property dataSourceFaltasPorGenero As New List(Of GraphCache.Info)
    Public Property dataSourceFaltasPorDiaDaSemana As New List(Of GraphCache.Info)
    Public Property dataSourceFaltasPorTempo As New List(Of GraphCache.Info)
#End Region

#Region "cumprimentoDeAulas"
    Public Property dataDeCalculoCumprimentoDeAulas As DateTime
    Public Property dataSourceCumprimentoDeAulas As New List(Of GraphCache.Info)
    Public Property dataSourceAtividadesRealizadas As New List(Of GraphCache.Info)
#End Region

    ''' <summary>
    ''' This list is the single source for every Function total above. Changing it changes their
    ''' results on the next call.
    ''' </summary>
    Public Property lTurmas As New List(Of Turma)

    ''' <summary>
    ''' Breakdown maps keyed by integer or text, filled from outside. This class neither reads nor
    ''' validates them.
    ''' </summary>
    Public Property lEstrangeiros As New Dictionary(Of Integer, Integer)
    Public Property lRepetentes As New Dictionary(Of Integer, Integer)
    Public Property lASE As New Dictionary(Of String, Integer)
    Public Property lApoioNivel As New Dictionary(Of Integer, Integer)
    Public Property lApoioDisciplina As New Dictionary(Of String, Integer)
    Public Property lDL54NivelMedida As New Dictionary(Of Integer, Integer)
    Public Property lDL54Ano As New Dictionary(Of Integer, Integer)
    Public Property RTP As Integer
    Public Property PEI As Integer
    Public Property PIT As Integer
    Public Property lRegistosComp_PN As New Dictionary(Of String, Integer)
    Public Property lRegistosComp_Grau As New Dictionary(Of Integer, Integer)
    Public Property lRegistosComp_Ano_P As New Dictionary(Of String, Integer)
    Public Property lRegistosComp_Ano_N As New Dictionary(Of String, Integer)
    Public Property lRegistosComp_Periodo As New Dictionary(Of String, Integer)
    Public Property lFaltasDisciplinares_Ciclo As New Dictionary(Of String, Integer)
    Public Property lFaltasDisciplinares_Ano As New Dictionary(Of String, Integer)
    Public Property lFaltasDisciplinares_Periodo As New Dictionary(Of String, Integer)


    ''' <summary>
    ''' Counts and graph series for one class, which the outer totals aggregate.
    ''' </summary>
    Public Class Turma
        Public Sub New()

        End Sub
        Public Property nomeTurmaEscola As String
        Public Property idAno As Integer
        Public Property idEscola As Integer
        Public Property isProfissional As Boolean
        'numalu por ano
        Public Property numAlunos1Ano As Integer
        Public Property numAlunos2Ano As Integer
        Public Property numAlunos3Ano As Integer
        Public Property numAlunos4Ano As Integer

        ''' <summary>
        ''' There is no separate total field, so the class size is exactly numMulheres plus
        ''' numHomens.
        ''' </summary>
        Public Function numAlunos() As Integer
            Return numMulheres + numHomens
        End Function
        Public Property numMulheres As Integer
        Public Property numHomens As Integer

        'percentagem par cada género
        Public Function percMulheres() As Integer
            ' Without this guard, 0*100/0 would give NaN as a Double, and CInt cannot convert NaN.
            If (numAlunos() = 0) Then Return 0


            ' The / operator does floating-point division, and the result is rounded half away
            ' from zero. For example, 1 woman out of 8 is 12.5, which becomes 13.
            Return CInt(Math.Round(numMulheres * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Public Function percHomens() As Integer
            If (numAlunos() = 0) Then Return 0
            ' Each percentage is rounded on its own, so the two can add up to 101. With 8
            ' students, 1 woman gives 13 and 7 men give 87.5, which becomes 88.
            Return CInt(Math.Round(numHomens * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function

        'estrangeiros(populacionais)
        Public Property numEstrangeiros As Integer
        Public Function percEstrangeiros() As Integer
            If (numAlunos() = 0) Then Return 0
            ' numEstrangeiros is not capped by numAlunos, so this value can exceed 100 if the
            ' counts disagree.
            Return CInt(Math.Round(numEstrangeiros * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function

        'plnm
        Public Property numPLNM As Integer
        Public Function percPLNM() As Integer
            If (numAlunos() = 0) Then Return 0
            ' Same guard-then-round pattern, with numPLNM as the numerator.
            Return CInt(Math.Round(numPLNM * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function

        'nee
        Public Property numNEE As Integer
        Public Function percNEE() As Integer
            If (numAlunos() = 0) Then Return 0
            ' Uses numNEE as stored. It is not derived from the Redutor and NaoRedutor counts
            ' below.
            Return CInt(Math.Round(numNEE * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Public Property numNEE_Redutor As Integer
        Public Property numNEE_NaoRedutor As Integer

        'CEI
        Public Property numCEI As Integer
        Public Function percCEI() As Integer
            If (numAlunos() = 0) Then Return 0
            ' Same rounding as percMulheres, applied to numCEI.
            Return CInt(Math.Round(numCEI * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function

        ' ASE
        Public Property numASEOutros As Integer
        Public Property numASEA As Integer
        Public Function percASEA() As Integer
            If (numAlunos() = 0) Then Return 0
            ' numASEOutros has no percentage function, so only the A and B shares are available
            ' per class.
            Return CInt(Math.Round(numASEA * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function
        Public Property numASEB As Integer
        Public Function percASEB() As Integer
            If (numAlunos() = 0) Then Return 0
            ' Same rounding as percASEA, applied to numASEB.
            Return CInt(Math.Round(numASEB * 100 / numAlunos(), 0, MidpointRounding.AwayFromZero))
        End Function

        Public Property dataSourceAbsentismoPorDisciplina As New List(Of GraphCache.Info)
        Public Property dataSourceAbsentismoPorPeriodo As New List(Of GraphCache.Info)

        ''' <summary>
        ''' These four per-class counts feed the outer totals for discipline and behaviour records.
        ''' </summary>
        Public Property numRegistosComportamento_negativo As Integer
        Public Property numRegistosComportamento_positivo As Integer
        Public Property numFaltasDisciplinares As Integer
        Public Property numAcoesDisciplinares As Integer

        ''' <summary>
        ''' Per-class success graph series, started empty like the other data sources.
        ''' </summary>
        Public Property dataSourceSucesso As New List(Of GraphCache.Info)
        Public Property dataSourceQualidadeSucesso As New List(Of GraphCache.Info)
        Public Property dataSourceMergedSucesso As New List(Of GraphCache.Info)

    End Class

#Region "configs"

    Public Function GetConfigEscolas(userName As String) As Dictionary(Of String, Boolean)
        ' Looks up the stored map under this user's key. When the deserializer returns Nothing, an
        ' empty dictionary is returned instead, so callers never receive Nothing. Edits to the
        ' returned map are not kept until SaveVisibilidade is called.
        Dim configs As Dictionary(Of String, Boolean) = NewModelPersistence.DeSerializeModel(Of Dictionary(Of String, Boolean))(GetKeyPreferencias(userName))
        If configs Is Nothing Then
            configs = New Dictionary(Of String, Boolean)
        End If
        Return configs
    End Function

    Public Function GetKeyPreferencias(name As String) As String
        ' The key combines a fixed prefix, '#', and the user name, giving for instance
        ' "TurmasVisiveisDashBoardSupervisor#user1". Load and save must build it identically.
        Return "{0}#{1}".FormatWith("TurmasVisiveisDashBoardSupervisor", name)
    End Function

    Public Sub SaveVisibilidade(lV As Dictionary(Of String, Boolean), userName As String)
        ' Writes under the same key that GetConfigEscolas reads, so saving and then loading with
        ' the same userName returns this map.
        NewModelPersistence.SerializeModel(Of Dictionary(Of String, Boolean))(lV, GetKeyPreferencias(userName))
    End Sub

#End Region


End Class
