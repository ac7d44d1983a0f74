' Builds the class-management dashboard data: absence counts with FK_TipoFalta 3 for one class,
' and display names for classes. GetIndisciplinaFDs counts distinct absences either per fixed
' term, from three boundary dates, or per entry of a list of evaluation moments. It reads from the
' Sgascd database when the class is professional and from the Nênia database otherwise. Each count
' is written into dto.dataSourceIndisciplina2 as a GraphCache.Info series with the single key
' "N.º", and a series of the same name is updated in place. BuildClassName fills the shared anos
' and escolas lists on first use and composes a label from them, which Turma.nomeTurma reuses.
Imports System.Drawing
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports InovarDal
Imports InovarMais.Core
Imports InovarMais.Core.[Shared]
Imports InovarMais.Core.Extensions.Data
Imports System.Collections.Generic
Imports InovarProfissionalDAL.DataModels
Imports InovarDal.IdentOrmModel
Imports galnevex.Base.Classes.Enums
Imports InovarDal.DALDashBoarding
Imports InovarDal.DTIdent
Imports ServiceStack.Text
Imports InovarDal.DataModels.Dash
Imports System.Web

Partial Public Class DataGeneratorDT

#Region "Graficos Gestao de Turma"

    ''' <summary>
    ''' Identifies one class by school, year and designation. eProfissional decides which database
    ''' and table layout the absence queries use.
    ''' </summary>
    Public Class Turma
        Public Property idEscola As Integer
        Public Property idAno As Integer
        Public Property designacao As String
        Public Property eProfissional As Boolean

        ''' <summary>
        ''' Delegates to the four-argument BuildClassName, so professional classes get the "Pro - "
        ''' prefix and every label ends with the school acronym on a second line.
        ''' </summary>
        Public Function nomeTurma() As String
            Return DataGeneratorDT.BuildClassName(idEscola, idAno, designacao, eProfissional)
        End Function
    End Class


    ''' <summary>
    ''' Counts absences per term. Term 1 is [inicio1p, inicio2p) and term 2 is [inicio2p, inicio3p).
    ''' Term 3 runs from inicio3p through fim3p inclusive, because BETWEEN includes both ends. All
    ''' four dates are truncated with .Date before binding, so any time of day on the arguments has
    ''' no effect.
    ''' </summary>
    Private Sub GetIndisciplinaFDs(ByVal dto As DashBoardDT, ByVal t As Turma, ByVal inicio1p As DateTime, inicio2p As DateTime, inicio3p As DateTime, fim3p As DateTime)
        Dim dt As DataTable
        If t.eProfissional Then
            ' The professional layout counts M_LinhaMatriculaFalta rows and matches the school on
            ' FK_EscolaAgrupamento. The inner join to M_TempoTipoFalta keeps only absences that
            ' have at least one such row, and count(distinct ...) stops several joined rows from
            ' inflating the total. Each UNION branch tags its row with a constant Periodo, so the
            ' three rows stay distinct and UNION removes none of them.
            Dim query = "select count(distinct PK_LinhaMatriculaFalta) NumFaltas, 'FI' Tipo, 1 Periodo from M_Matricula " &
                   "join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                   "join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                   " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                   " join M_Turma on FK_Turma = PK_Turma" &
                   " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                   " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                   " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                   " where AnoLectivo = @anoLetivo and FK_TipoFalta in (3) and DataFalta >= @inicio1p and DataFalta < @inicio2p " &
                   " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao" &
                   " union" &
                   " select count(distinct PK_LinhaMatriculaFalta) NumFaltas, 'FI' Tipo, 2 Periodo from M_Matricula " &
                           "join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                           "join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                           " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                           " join M_Turma on FK_Turma = PK_Turma" &
                           " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                           " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                           " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                           " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (3) and DataFalta >= @inicio2p and DataFalta < @inicio3p " &
                           " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao" &
                   " union" &
                   " select count(distinct PK_LinhaMatriculaFalta) NumFaltas, 'FI' Tipo, 3 Periodo from M_Matricula " &
                           "join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                           "join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                           " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                           " join M_Turma on FK_Turma = PK_Turma" &
                           " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                           " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                           " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                           " where AnoLectivo = @anoLetivo and FK_TipoFalta in (3) and DataFalta between @inicio3p and @fim3p " &
                           " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao "

            ' anoLetivo comes from the enclosing instance, and the class keys and dates are all
            ' bound as parameters.
            dt = SQL.Q(BdItem.Sgascd, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("inicio1p", inicio1p.Date), SQL.Parameter(Of DateTime)("inicio2p", inicio2p.Date), SQL.Parameter(Of DateTime)("inicio3p", inicio3p.Date), SQL.Parameter(Of DateTime)("fim3p", fim3p.Date), SQL.Parameter(Of Int32)("idEscola", t.idEscola), SQL.Parameter(Of Int32)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))
        Else
            ' The regular layout counts M_MatriculaFalta rows and matches the school on FK_Escola
            ' instead. It has no C_DistribuicaoCurricular step, so C_MatrizCurricular is joined
            ' directly from the curricular offering.
            Dim query = "select count(distinct PK_MatriculaFalta) NumFaltas, 'FI' Tipo, 1 Periodo from M_Turma " &
                        " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                        " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                        " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                        " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                        " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                        " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (3) and DataFalta >= @inicio1p and DataFalta < @inicio2p " &
                        " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao" &
                        " union" &
                        " select count(distinct PK_MatriculaFalta) NumFaltas, 'FI' Tipo, 2 Periodo from M_Turma " &
                        " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                        " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                        " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                        " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                        " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                        " where AnoLectivo = @anoLetivo and FK_TipoFalta in (3) and DataFalta >= @inicio2p and DataFalta < @inicio3p " &
                        " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao" &
                        " union" &
                        " select count(distinct PK_MatriculaFalta) NumFaltas, 'FI' Tipo, 3 Periodo from M_Turma " &
                        " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                        " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                        " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                        " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                        " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                        " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (3) and DataFalta between @inicio3p and @fim3p " &
                        " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "

            ' Same parameters as the professional branch, sent to the Nênia database.
            dt = SQL.Q(BdItem.Nênia, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("inicio1p", inicio1p.Date), SQL.Parameter(Of DateTime)("inicio2p", inicio2p.Date), SQL.Parameter(Of DateTime)("inicio3p", inicio3p.Date), SQL.Parameter(Of DateTime)("fim3p", fim3p.Date), SQL.Parameter(Of Int32)("idEscola", t.idEscola), SQL.Parameter(Of Int32)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))
        End If

        ' Each result row becomes a series named after its term, e.g. Periodo 2 gives "2 P". An
        ' ungrouped count returns one row per UNION branch even with no matches, so a term without
        ' absences still yields a series with value 0.
        For Each dr As DataRow In dt.Rows
            Dim serie As String = dr.Try("Periodo") & " P"
            ' Reusing an existing series keeps repeated calls from adding duplicates. The new
            ' count replaces the old value rather than adding to it.
            Dim inf = dto.dataSourceIndisciplina2.Find(Function(x) x.SerieName = serie)
            If inf Is Nothing Then
                Dim dic As New Dictionary(Of String, Double)
                dic("N.º") = dr.Try("NumFaltas", 0)
                dto.dataSourceIndisciplina2.Add(New GraphCache.Info With {.SerieName = serie, .DicValues = dic})
            Else
                inf.DicValues("N.º") = dr.Try("NumFaltas", 0)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Counts absences per evaluation moment instead of per fixed term. One query runs per moment,
    ''' and the results are merged into a single table in which each row carries the moment's Id in
    ''' the Momento column.
    ''' </summary>
    Private Sub GetIndisciplinaFDs(ByVal dto As DashBoardDT, ByVal t As Turma, ByVal momentos As List(Of InovarDal.IdentOrmModel.OrganizacaoPeriodo))
        Dim dt As DataTable = Nothing

        ' Parameters common to every moment. Each iteration copies this array into a fresh list,
        ' so the per-moment Fim parameter does not pile up across iterations.
        Dim wid As SqlClient.SqlParameter() = {SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Int32)("idEscola", t.idEscola), SQL.Parameter(Of Int32)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao)}

        If t.eProfissional Then

            For Each mm In momentos
                ' Copying the loop variable into m gives the lambdas below a local to capture.
                Dim m = mm
                ' A moment's range is stretched to the day before the next later moment, so absences
                ' in the gap between moments are counted in the earlier one. For example, Fim 15
                ' Dec with a next Inicio of 3 Jan gives a range ending 2 Jan. The last moment
                ' keeps its own Fim.
                Dim isBreak = momentos.Any(Function(x) x.Inicio > m.Fim)
                Dim bigDate As DateTime = m.Fim
                If (isBreak) Then
                    ' The end is taken from the first moment in list order whose Inicio is after
                    ' this Fim, which is not necessarily the nearest one. The stretch therefore
                    ' matches the comment above only when momentos is ordered by date.
                    bigDate = momentos.FirstOrDefault(Function(x) x.Inicio > m.Fim).Inicio.AddDays(-1)
                End If

                ' m.Id is written into the SQL text so each merged row records its moment, while
                ' dates and class keys stay parameters. BETWEEN makes both Inicio and the
                ' stretched Fim inclusive.
                Dim query = "select count(distinct PK_LinhaMatriculaFalta) NumFaltas, 'FI' Tipo, " & m.Id & " Momento from M_Matricula " &
                        "join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                        "join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                        " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                        " join M_Turma on FK_Turma = PK_Turma" &
                        " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                        " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                        " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                        " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (3) and DataFalta between @Inicio and @Fim " &
                        " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao "

                Dim lw As New List(Of SqlClient.SqlParameter)(wid)
                lw.Add(SQL.Parameter(Of DateTime)("Fim", bigDate.Date))
                ' The first result becomes the accumulator and later results are merged into it,
                ' so the first query's columns define the table's layout.
                If dt Is Nothing Then
                    dt = SQL.Q(BdItem.Sgascd, query, SQL.Parameter(Of DateTime)("Inicio", m.Inicio.Date), lw.ToArray())
                Else
                    dt.Merge(SQL.Q(BdItem.Sgascd, query, SQL.Parameter(Of DateTime)("Inicio", m.Inicio.Date), lw.ToArray()))
                End If
            Next

        Else

            For Each mm In momentos
                Dim m = mm
                ' Same range stretching as the professional branch, applied to moments for the
                ' regular layout.
                Dim isBreak = momentos.Any(Function(x) x.Inicio > m.Fim)
                Dim bigDate As DateTime = m.Fim
                If (isBreak) Then
                    bigDate = momentos.FirstOrDefault(Function(x) x.Inicio > m.Fim).Inicio.AddDays(-1)
                End If

                ' Regular layout again: M_MatriculaFalta counted and the school matched on
                ' FK_Escola, with the moment's Id as a literal Momento column.
                Dim query = "select count(distinct PK_MatriculaFalta) NumFaltas, 'FI' Tipo, " & m.Id & " Momento from M_Turma " &
                        " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                        " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                        " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                        " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                        " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                        " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (3) and DataFalta between @Inicio and @Fim " &
                        " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
                Dim lw As New List(Of SqlClient.SqlParameter)(wid)

                lw.Add(SQL.Parameter(Of DateTime)("Fim", bigDate.Date))

                If dt Is Nothing Then
                    ' Regular classes are read from the Nênia database.
                    dt = SQL.Q(BdItem.Nênia, query, SQL.Parameter(Of DateTime)("Inicio", m.Inicio.Date), lw.ToArray())
                Else
                    dt.Merge(SQL.Q(BdItem.Nênia, query, SQL.Parameter(Of DateTime)("Inicio", m.Inicio.Date), lw.ToArray()))
                End If

            Next

        End If


        ' Each merged row is mapped back to its moment by Id, and that moment's DesignacaoCurta
        ' becomes the series name. Two moments sharing a DesignacaoCurta therefore write to one
        ' series, and the later row's count wins.
        For Each dr As DataRow In dt.Rows
            Dim serie As Int32 = dr.Try("Momento", 0)
            Dim name = momentos.FirstOrDefault(Function(x) x.Id = serie).DesignacaoCurta
            Dim inf = dto.dataSourceIndisciplina2.Find(Function(x) x.SerieName = name)
            If inf Is Nothing Then
                Dim dic As New Dictionary(Of String, Double)
                dic("N.º") = dr.Try("NumFaltas", 0)
                dto.dataSourceIndisciplina2.Add(New GraphCache.Info With {.SerieName = name, .DicValues = dic})
            Else
                inf.DicValues("N.º") = dr.Try("NumFaltas", 0)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Composes "[Pro - ]&lt;year abbreviation&gt; &lt;designation&gt;", a line break, then the
    ''' school acronym. An id with no match leaves an empty string in its place. For example, an
    ''' unknown school with year abbreviation "7" and designation "B" gives "7 B" followed by an
    ''' empty second line.
    ''' </summary>
    Public Shared Function BuildClassName(ByVal idEscola As Int32, ByVal idAno As Int32, ByVal designacao As String, Optional ByVal pro As Boolean = False) As String

        ' The lists are loaded only while empty. A load that returns nothing leaves Count at zero,
        ' so the load is attempted again on the next call.
        If anos.Count = 0 Then
            anos = (New DALIDENT.NomeAnoEscolarCollection).Load().GetList
        End If

        If escolas.Count = 0 Then
            escolas = (New DALIDENT.EscolasAgrupamentoCollection).Load().GetList
        End If

        Dim an = anos.FirstOrDefault(Function(x) x.Pk_NomeAnoEscolar = idAno)
        Dim esc = escolas.FirstOrDefault(Function(x) x.PK_EscolasAgrupamento = idEscola)
        Dim anoL As String = If(an Is Nothing, "", an.NomeAbreviadoParaTurma)
        Dim escL As String = If(esc Is Nothing, "", esc.Sigla)
        Return (If(pro, "Pro - ", "") & anoL & " " & designacao & Environment.NewLine & escL)
    End Function

    ''' <summary>
    ''' Same as the overload above without the school: one line with the optional prefix, the year
    ''' abbreviation and the designation. An unknown year leaves a leading space before the
    ''' designation.
    ''' </summary>
    Public Shared Function BuildClassName(ByVal idAno As Int32, ByVal designacao As String, Optional ByVal pro As Boolean = False) As String
        If anos.Count = 0 Then
            anos = (New DALIDENT.NomeAnoEscolarCollection).Load().GetList
        End If

        If escolas.Count = 0 Then
            escolas = (New DALIDENT.EscolasAgrupamentoCollection).Load().GetList
        End If

        Dim an = anos.FirstOrDefault(Function(x) x.Pk_NomeAnoEscolar = idAno)
        Dim anoL As String = If(an Is Nothing, "", an.NomeAbreviadoParaTurma)
        Return (If(pro, "Pro - ", "") & anoL & " " & designacao)
    End Function

#End Region

End Class
