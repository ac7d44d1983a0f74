Imports System.Reflection
Imports galnevex.Dashboard
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Hosts
Imports InovarDal.Dashboard
Imports InovarMais.Core.Shared
Imports Xunit

''' <summary>
''' The Docente view: teacher 60001 teaches one regular class (3.º D, school ESA) and one vocational
''' class (10.º TP, school ESB), each year with the same rows; the year before has fewer grades and
''' other absences, so the arrows point both ways. Term mode: 2061 against 2060. Semester mode: 2086
''' against 2085, whose semesters stand for terms 1 and 3.
''' </summary>
Public Class DocenteTests
    Implements IDisposable

    ''' <summary>
    ''' Teacher id written into the seeded teacher columns and into both persisted models; the
    ''' assertions read every per-teacher figure for this id.
    ''' </summary>
    Private Const Prof As Integer = 60001
    ''' <summary>
    ''' User under which the view saves its class filter; Cleanup deletes the
    ''' TurmasVisiveisDashBoardDocente entry for this name, so each test starts with no saved
    ''' choice.
    ''' </summary>
    Private Const User As String = "docente60001"
    ''' <summary>
    ''' Class label in the form the data and the view use: class name, a line break, then school. It
    ''' is matched against nomeTurmaEscola, the checkbox Tag and the row label, so all three lookups
    ''' depend on this exact text.
    ''' </summary>
    Private Shared ReadOnly Regular As String = "3.º D" & Environment.NewLine & "ESA"
    ''' <summary>
    ''' Same name-newline-school form for the vocational class, which carries the "Pro - " prefix
    ''' the regular label lacks.
    ''' </summary>
    Private Shared ReadOnly Vocational As String = "Pro - 10.º TP" & Environment.NewLine & "ESB"

    ''' <summary>
    ''' xUnit creates a new instance for every test, so cleaning here also removes rows left by a
    ''' run that stopped before Dispose.
    ''' </summary>
    Public Sub New()
        Cleanup()
    End Sub

    ''' <summary>
    ''' Cleaning again after the test keeps its seeded rows and persisted models out of later tests
    ''' and other suites.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup()
    End Sub

    ''' <summary>
    ''' Seed keys every row from 60000 + (year mod 100) * 100 upward, reaching 68611 for 2086, so
    ''' the 60000–69999 range used by Wipe covers every seeded year.
    ''' </summary>
    Private Shared Sub Cleanup()
        ' Each entry is "Table Column". Tables whose seeded rows carry the key in a foreign-key
        ' column, such as M_OfertaProfessor with FK_OfertaTurno, are matched on that column.
        Wipe(BdItem.Identificacao, "AnoLectivo PK_AnoLectivo, OrganizacaoPeriodo Id, I_IdentAluno PK_IdentAluno, M_MatriculaComportamentoAluno PK_MatriculaComportamentoAluno, M_RegistoDisciplinar PK_RegistoDisciplinar, P_ProfessorFalta PK_ProfessorFalta")
        Wipe(BdItem.EnsinoBasico, "M_Turma PK_Turma, C_Disciplina PK_Disciplina, C_MatrizCurricular PK_MatrizCurricular, M_OfertaCurricular PK_OfertaCurricular, M_OfertaTurno PK_OfertaTurno, M_OfertaProfessor FK_OfertaTurno, M_Matricula PK_Matricula, M_LinhaMatricula PK_LinhaMatricula, M_LinhaMatriculaNotas FK_LinhaMatricula, M_MatriculaFalta PK_MatriculaFalta, Avaliacao Id, AvaliacaoNotas Id, A_FichaApoio PK_FichaApoio, P_ProfessorActividadesNaoLectivas PK_ProfessorActividadeNaoLectiva")
        Wipe(BdItem.Profissional, "M_Turma PK_Turma, C_Disciplina PK_Disciplina, C_MatrizCurricular PK_MatrizCurricular, C_DistribuicaoCurricular PK_DistribuicaoCurricular, M_OfertaCurricular PK_OfertaCurricular, M_OfertaTurno PK_OfertaTurno, M_ProfessorTurno FK_OfertaTurno, M_Matricula PK_Matricula, M_LinhaMatricula PK_LinhaMatricula, M_LinhaMatriculaFalta PK_LinhaMatriculaFalta, M_TempoTipoFalta FK_LinhaMatriculaFalta, A_FichaAlunoApoio FK_Aluno")
        ' Persisted models are removed by exact key: the summaries and compliance entries for 2061
        ' and 2086, plus this user's class filter. 2060 and 2085 need no entry here because Seed
        ' writes these models only when atual is True.
        Db.Exec(BdItem.Identificacao, "delete from _NewModelPersistence where Pk_NewModelPersistence in ('SumariosEmFalta#2061', 'CumprimentoDePrevistasProfessor#2061', 'SumariosEmFalta#2086', 'CumprimentoDePrevistasProfessor#2086', 'TurmasVisiveisDashBoardDocente#" & User & "')")
    End Sub

    Private Shared Sub Wipe(bd As BdItem, tables As String)
        ' Splits the list on commas, trims each entry and splits it on the space into table and
        ' column. For example, "M_Turma PK_Turma" becomes "delete from M_Turma where PK_Turma
        ' between 60000 and 69999", and the statements are joined with ";" into one batch.
        Db.Exec(bd, String.Join(";", tables.Split(","c).Select(Function(t) t.Trim.Split(" "c)).Select(Function(t) $"delete from {t(0)} where {t(1)} between 60000 and 69999")))
    End Sub

    ''' <summary>One school year of rows; keys 60000 + (year mod 100) * 100 onwards. The 2nd term and
    ''' the 2nd semester start on t2.</summary>
    Private Shared Sub Seed(ano As Integer, atual As Boolean)
        ' Base key for the year: 2061 gives 60000 + 61 * 100 = 66100, so its rows use 66101
        ' onward. 2060 gives 66000, and 2086 gives 68600. Two years never overlap while each stays
        ' under 100 keys.
        Dim b = 60000 + (ano Mod 100) * 100
        ' t1 falls in term 1 and in the first semester. t2 is both the second AnoLectivo date and
        ' the second semester's start. t3 comes after the third AnoLectivo date, so it falls in
        ' term 3 and in the second semester.
        Dim t1 = $"'{ano}-10-10'", t2 = $"'{ano + 1}-02-10'", t3 = $"'{ano + 1}-05-10'"
        ' Semester b+1 maps to classic term 1 and semester b+2 to classic term 3. The intercalary
        ' row b+3 has PeriodoClassico 0. Behaviour row b+4 has a FK_Turma and AplicacaoOrigem 1
        ' and is dated t2. Current-year records fall at t1, t1, t2 and t3, which gives
        ' indiscipline 2, 1, 1 by term. Last year's fall at t1 and t2, giving 1, 1, 0. Of the five
        ' teacher absences, one has EFalta 0, one has a DeletedOn date, and two share day and
        ' hour; the tests expect nFaltas 2.
        Db.Exec(BdItem.Identificacao,
            $"insert into AnoLectivo values ({b}, {ano}, '{ano}-09-15', {t2}, '{ano + 1}-04-10', '{ano + 1}-06-20');" &
            $"insert into OrganizacaoPeriodo (Id, AnoLetivo, Inicio, Fim, DesignacaoCurta, Designacao, Intercalar, Nivel, PeriodoClassico) values ({b + 1}, {ano}, '{ano}-09-15', '{ano + 1}-01-20', '1.º S', '1.º Semestre', 0, 1, 1), ({b + 2}, {ano}, {t2}, '{ano + 1}-06-20', '2.º S', '2.º Semestre', 0, 2, 3), ({b + 3}, {ano}, '{ano}-11-02', '{ano}-11-06', 'Int', 'Intercalar', 1, 3, 0);" &
            $"insert into I_IdentAluno (PK_IdentAluno, SEXO, ID_Nacionalidade) values ({b + 1}, 'F', 620), ({b + 2}, 'M', 76), ({b + 3}, 'M', 620), ({b + 11}, 'F', 724);" &
            $"insert into M_RegistoDisciplinar values ({b + 1}, {b + 1}, 2), ({b + 2}, {b + 1}, 1);" &
            "insert into M_MatriculaComportamentoAluno (PK_MatriculaComportamentoAluno, FK_Matricula, FK_Turma, AplicacaoOrigem, Data) values " &
            If(atual, $"({b + 1}, {b + 1}, null, 2, {t1}), ({b + 2}, {b + 2}, null, 2, {t1}), ({b + 3}, {b + 1}, null, 2, {t3}), ", $"({b + 1}, {b + 1}, null, 2, {t1}), ") &
            $"({b + 4}, {b + 1}, {b + 1}, 1, {t2});" &
            "insert into P_ProfessorFalta (PK_ProfessorFalta, Dia, HoraInicio, FK_Professor, DeletedOn, EFalta) values " &
            $"({b + 1}, {t1}, '08:00', {Prof}, null, 1), ({b + 2}, {t1}, '08:00', {Prof}, null, 1), ({b + 3}, {t1}, '09:00', {Prof}, null, 1), ({b + 4}, {t1}, '10:00', {Prof}, null, 0), ({b + 5}, {t1}, '11:00', {Prof}, '2000-01-01', 1)")
        ' Regular class rows. The second offer is taught by teacher 60002 rather than Prof.
        ' Enrolment b+3 carries a 2000-01-01 date, and the class counts only one girl and one boy.
        ' Absence type 3 rows fall at t1 and t3 this year but only at t1 last year. They give 1,
        ' 0, 1 against 1, 0, 0, which feeds the disciplinary-absence chart and the regular class's
        ' numFaltasDisciplinares of 2.
        Db.Exec(BdItem.EnsinoBasico,
            $"insert into M_Turma values ({b + 1}, 1, 7, 'D', {ano}, null);" &
            $"insert into C_Disciplina values ({b + 1}, 'MAT', 'Matemática');" &
            $"insert into C_MatrizCurricular values ({b + 1}, null, {b + 1}, 1, null), ({b + 2}, null, 379, 2, null);" &
            $"insert into M_OfertaCurricular values ({b + 1}, {b + 1}, {b + 1}), ({b + 2}, {b + 1}, {b + 2});" &
            $"insert into M_OfertaTurno values ({b + 1}, {b + 1}, 1), ({b + 2}, {b + 2}, 1);" &
            $"insert into M_OfertaProfessor values ({b + 1}, {Prof}), ({b + 2}, 60002);" &
            $"insert into M_Matricula values ({b + 1}, {b + 1}, {b + 1}, 7, 1, null, 1, 0, 'A', 0), ({b + 2}, {b + 1}, {b + 2}, 7, 1, null, 0, 1, 'B', 0), ({b + 3}, {b + 1}, {b + 3}, 7, 2, '2000-01-01', 0, 0, 'A', 0);" &
            $"insert into M_LinhaMatricula values ({b + 1}, {b + 1}, {b + 1}, 1), ({b + 2}, {b + 2}, {b + 1}, 1), ({b + 3}, {b + 3}, {b + 1}, 1), ({b + 4}, {b + 2}, {b + 2}, 1);" &
            "insert into M_LinhaMatriculaNotas values " &
            If(atual, $"({b + 1}, '4', '2', '5', 1, 0, 1), ({b + 2}, '3', '3', '4', 0, 0, 1)", $"({b + 1}, '2', '2', '5', 0, 0, 1), ({b + 2}, '3', '3', '2', 0, 0, 0)") & ";" &
            "insert into M_MatriculaFalta (PK_MatriculaFalta, FK_LinhaMatricula, FK_TipoFalta, DataFalta) values " &
            If(atual, $"({b + 1}, {b + 1}, 1, {t1}), ({b + 2}, {b + 2}, 1, {t1}), ({b + 3}, {b + 1}, 4, {t2}), ({b + 4}, {b + 1}, 2, {t1}), ({b + 5}, {b + 1}, 5, {t3}), ({b + 6}, {b + 1}, 6, {t3}), ({b + 7}, {b + 1}, 3, {t1}), ({b + 8}, {b + 2}, 3, {t3})",
                      $"({b + 1}, {b + 1}, 1, {t1}), ({b + 3}, {b + 1}, 4, {t2}), ({b + 9}, {b + 2}, 4, {t2}), ({b + 4}, {b + 1}, 2, {t1}), ({b + 10}, {b + 2}, 2, {t1}), ({b + 7}, {b + 1}, 3, {t1})") & ";" &
            $"insert into Avaliacao values ({b + 1}, {b + 1}, {ano}, {b + 1}, {b + 1}), ({b + 2}, {b + 2}, {ano}, {b + 2}, {b + 1}), ({b + 3}, {b + 1}, {ano}, {b + 3}, {b + 2}), ({b + 4}, {b + 2}, {ano}, {b + 4}, {b + 2});" &
            "insert into AvaliacaoNotas values " &
            If(atual, $"({b + 1}, 75, '4'), ({b + 2}, 40, '2'), ({b + 3}, 80, '5'), ({b + 4}, 60, '3')", $"({b + 1}, 30, '2'), ({b + 2}, 40, '2'), ({b + 3}, 90, '5'), ({b + 4}, 70, '4')") & ";" &
            $"insert into A_FichaApoio values ({b + 1}, {ano}, {b + 1}, {b + 1}, {Prof});" &
            $"insert into P_ProfessorActividadesNaoLectivas values ({b + 1}, {Prof}, {ano})")
        ' Vocational class rows in the Profissional database. Its single pupil is ident b+11, with
        ' sex 'F', so the class shows one girl and no boys. This year's absence types 1, 5 and 3
        ' fall at t1, t2 and t2. The type-3 row supplies the term-2 disciplinary absence, and last
        ' year had only one type-1 row at t2.
        Db.Exec(BdItem.Profissional,
            $"insert into M_Turma values ({b + 1}, 2, 14, 'TP', {ano}, null);" &
            $"insert into C_Disciplina values ({b + 1}, 'EF', 'Educação Física', null);" &
            $"insert into C_MatrizCurricular values ({b + 1}, null, {b + 1}, 1, null);" &
            $"insert into C_DistribuicaoCurricular values ({b + 1}, {b + 1});" &
            $"insert into M_OfertaCurricular values ({b + 1}, {b + 1}, {b + 1}, null);" &
            $"insert into M_OfertaTurno values ({b + 1}, {b + 1}, 1);" &
            $"insert into M_ProfessorTurno values ({b + 1}, {Prof});" &
            $"insert into M_Matricula values ({b + 1}, {b + 11}, 1, 0, 'A');" &
            $"insert into M_LinhaMatricula values ({b + 1}, {b + 1}, {b + 1}, 1, null);" &
            "insert into M_LinhaMatriculaFalta values " & If(atual, $"({b + 1}, {b + 1}, {t1}), ({b + 2}, {b + 1}, {t2}), ({b + 3}, {b + 1}, {t2})", $"({b + 4}, {b + 1}, {t2})") & ";" &
            "insert into M_TempoTipoFalta (FK_LinhaMatriculaFalta, FK_TipoFalta) values " & If(atual, $"({b + 1}, 1), ({b + 2}, 5), ({b + 3}, 3)", $"({b + 4}, 1)") & ";" &
            $"insert into A_FichaAlunoApoio values ({ano}, {b + 11}, {b + 1}, {Prof})")
        ' Only the current year gets persisted summaries and compliance. The previous year is read
        ' only for the comparison arrows.
        If atual Then
            ' The 7 stored here comes back as nSumariosEmFalta and as the text of
            ' lblNSumariosEmFalta.
            NewModelPersistence.SerializeModel(New List(Of SumariosEmFalta) From {New SumariosEmFalta With {.idProfessor = Prof, .numSumariosEmFalta = 7}}, SumariosEmFalta.GenerateSumarioEmFaltaKey(ano))
            ' The stored red line is 72.5, and the tests expect RedLine 72 both in the data and on
            ' the gauge. The stored date, 1 March of the following year, becomes
            ' dataDeCalculoCumprimentoDeAulas and appears in the gauge tooltip.
            NewModelPersistence.SerializeModel(New Dictionary(Of Integer, CumprimentoDePrevistasProfessor) From {
                {Prof, New CumprimentoDePrevistasProfessor With {.dSource = New Dictionary(Of String, Double) From {{"Cumpridas", 80}}, .percentagemRedLine = 72.5, .data = New Date(ano + 1, 3, 1)}}},
                CumprimentoDePrevistasProfessor.GenerateCumprimentosDePrevistasKey(ano))
        End If
    End Sub

    ''' <summary>
    ''' Reads one point of a chart. Single throws when no series, or more than one, carries that
    ''' name, so a missing or duplicated period fails the assertion loudly.
    ''' </summary>
    Private Shared Function V(series As List(Of GraphCache.Info), serie As String, key As String) As Double
        Return series.Single(Function(s) s.SerieName = serie).DicValues(key)
    End Function

    ''' <summary>The control the designer declares under this name.</summary>
    Private Shared Function Find(Of T As System.Windows.Forms.Control)(parent As System.Windows.Forms.Control, name As String) As T
        ' Reads the non-public instance property with that name from the control's runtime type.
        ' If no such property exists, GetProperty returns Nothing and the GetValue call throws.
        Return DirectCast(parent.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(parent), T)
    End Function

    Private Shared Function Graf(box As AspPageBox) As GraphCache
        ' Takes the text after the last "=" of the box path, the ID_Graf value, and passes it to
        ' SessionH.GrafSession to get the chart's GraphCache.
        Return SessionH.GrafSession(box.Path.Split("="c).Last())
    End Function

    Private Shared Function Tip(view As DashBoardDocente, name As String) As String
        ' The property is looked up on DashBoardDocente itself rather than view.GetType(), so a
        ' derived view would still find ToolTip1.
        Dim tooltip = DirectCast(GetType(DashBoardDocente).GetProperty("ToolTip1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(view), System.Windows.Forms.ToolTip)
        ' Returns the tooltip text attached to the named designer control.
        Return tooltip.GetToolTip(Find(Of System.Windows.Forms.Control)(view, name))
    End Function

    ''' <summary>
    ''' Term mode for 2061 against 2060: the generator's counters, chart series, comparison arrows
    ''' and tooltips, the split between regular and vocational classes, then the same figures
    ''' rendered by DashBoardDocente.
    ''' </summary>
    <Fact>
    Public Sub TermModeGivesTheTeachersFiguresArrowsAndView()
        ' The previous year is needed as well; without it every arrow and "ano anterior" tooltip
        ' would have nothing to compare with.
        Seed(2061, True)
        Seed(2060, False)

        Dim gen As New DataGeneratorDocente(2061, True, Prof, "key")
        Dim d = gen.GetData()

        Assert.False(d.Semestres)
        ' nAlunos 3 is the regular class's two counted pupils plus the one vocational pupil.
        ' nTurmas 2 is one class of each kind.
        Assert.Equal({3, 1, 2, 2, 1, 2, 1, 1, 2, 2}, {d.nAlunos, d.nRapazes, d.nEstrangeiros, d.nNEE, d.nCEI, d.nASEA, d.nASEB, d.nPLNM, d.nTurmas, d.nAnos})
        Assert.Equal({1, 2, 2, 7}, {d.nCargos, d.nApoios, d.nFaltas, d.nSumariosEmFalta})
        Assert.Equal(72, d.dataSourceCumprimentoAulas.Single().RedLine)
        Assert.Equal(New Date(2062, 3, 1), d.dataDeCalculoCumprimentoDeAulas)

        ' Success and its quality: 50, 0, 100 against 0, 0, 50 the year before.
        Assert.Equal({50.0, 0, 100}, {"1 P", "2 P", "3 P"}.Select(Function(p) V(d.dataSourceSucesso, p, "%")))
        Assert.Equal({50.0, 0, 100}, {"1 P", "2 P", "3 P"}.Select(Function(p) V(d.dataSourceQualidadeSucesso, p, "%")))
        ' The arrows compare each term with the same term last year, 50/0/100 against 0/0/50, so
        ' equal terms (0 against 0) give False.
        Assert.Equal({True, False, True}, {d.sucessoSubuiu1P, d.sucessoSubuiu2P, d.sucessoSubuiu3P})
        Assert.Equal({True, False, True}, {d.sucessoQualidadeSubuiu1P, d.sucessoQualidadeSubuiu2P, d.sucessoQualidadeSubuiu3P})
        ' The tooltip quotes last year's term-3 value, 50.
        Assert.Equal("Ano anterior: 50%", d.sucessoQualidadeSubuiu3PTooltip)
        ' Absences of both kinds of class, and other absences.
        Assert.Equal({3.0, 0, 0}, {"1 P", "2 P", "3 P"}.Select(Function(p) V(d.dataSourceAusencias, p, "FI")))
        Assert.Equal({0.0, 1, 0}, {"1 P", "2 P", "3 P"}.Select(Function(p) V(d.dataSourceAusencias, p, "FJ")))
        Assert.Equal({True, False, False}, {d.ausenciasAumentou1P, d.ausenciasAumentou2P, d.ausenciasAumentou3P})
        Assert.Equal("Nº faltas: 3", d.ausenciasAumentou2PTooltip)
        Assert.Equal({1.0, 1, 1}, {V(d.dataSourceOutrasFaltas, "1 P", "FM"), V(d.dataSourceOutrasFaltas, "2 P", "FP"), V(d.dataSourceOutrasFaltas, "3 P", "TPC")})
        Assert.Equal({False, True, True}, {d.outrasFaltasAumentou1P, d.outrasFaltasAumentou2P, d.outrasFaltasAumentou3P})
        Assert.Equal("Nº faltas ano anterior: 2", d.outrasFaltasAumentou1PTooltip)
        ' Indiscipline: behaviour records (a vocational one in term 2) and disciplinary absences.
        Assert.Equal({2.0, 1, 1}, {"1 P", "2 P", "3 P"}.Select(Function(p) V(d.dataSourceIndisciplina, p, "N.º")))
        ' 2 > 1 and 1 > 0 raise the arrow, while 1 = 1 does not; the tooltips below quote last
        ' year's counts.
        Assert.Equal({True, False, True}, {d.indisciplinaAumentou1P, d.indisciplinaAumentou2P, d.indisciplinaAumentou3P})
        Assert.Equal({"Nº registos ano anterior: 1", "Nº registos ano anterior: 1", "Nº registos ano anterior: 0"}, {d.indisciplinaAumentou1PTooltip, d.indisciplinaAumentou2PTooltip, d.indisciplinaAumentou3PTooltip})
        ' Disciplinary absences are the type-3 rows: regular at t1 and t3 and vocational at t2
        ' give 1, 1, 1 against last year's 1, 0, 0.
        Assert.Equal({1.0, 1, 1}, {"1 P", "2 P", "3 P"}.Select(Function(p) V(d.dataSourceIndisciplina2, p, "N.º")))
        Assert.Equal({False, True, True}, {d.indisciplina2Aumentou1P, d.indisciplina2Aumentou2P, d.indisciplina2Aumentou3P})
        Assert.Equal("Nº faltas ano anterior: 1", d.indisciplina2Aumentou1PTooltip)

        ' The classes: the vocational record of an enrolment with the same key stays out of the
        ' regular class, and a period with only FP absences charts them as FP.
        Dim reg = d.lTurmas.Single(Function(t) t.nomeTurmaEscola = Regular)
        Dim voc = d.lTurmas.Single(Function(t) t.nomeTurmaEscola = Vocational)
        ' Only two regular pupils are counted, one girl and one boy; the third enrolment, with its
        ' 2000-01-01 date, is not among them.
        Assert.Equal({1, 1, 1, 1, 1, 1, 1, 1, 3, 2, 1}, {reg.numMulheres, reg.numHomens, reg.numEstrangeiros, reg.numNEE, reg.numCEI, reg.numASEA, reg.numASEB, reg.numPLNM, reg.numRegistosComportamento, reg.numFaltasDisciplinares, reg.numAcoesDisciplinares})
        Assert.Equal({1, 0, 1, 1, 1, 1, 1, 1}, {voc.numMulheres, voc.numHomens, voc.numEstrangeiros, voc.numNEE, voc.numASEA, voc.numRegistosComportamento, voc.numFaltasDisciplinares, voc.numAcoesDisciplinares})
        Assert.Equal({2.0, 0, 1, 0, 0, 1}, {"1 P", "2 P", "3 P"}.SelectMany(Function(p) {V(reg.dataSourceAbsentismoPorPeriodo, p, "F"), V(reg.dataSourceAbsentismoPorPeriodo, p, "FP")}))
        Assert.Equal({1.0, 0, 0, 1}, {"1 P", "2 P"}.SelectMany(Function(p) {V(voc.dataSourceAbsentismoPorPeriodo, p, "F"), V(voc.dataSourceAbsentismoPorPeriodo, p, "FP")}))
        ' By subject, the year's total: MAT has two F in term 1 and one in term 2.
        Assert.Equal({3.0, 1}, {V(reg.dataSourceAbsentismoPorDisciplina, "MAT", "F"), V(reg.dataSourceAbsentismoPorDisciplina, "MAT", "FP")})
        Assert.Equal({50.0, 50, 100, 100}, {V(reg.dataSourceMergedSucesso, "1 P", "S"), V(reg.dataSourceMergedSucesso, "1 P", "QS"), V(reg.dataSourceMergedSucesso, "3 P", "S"), V(reg.dataSourceMergedSucesso, "3 P", "QS")})

        ' The view: counters, gauge, charts and arrows.
        Dim view As New DashBoardDocente()
        ' The view is filled from the same generator, so its labels and charts must agree with d.
        view.Populate(gen, User)
        ' The label order differs from the order of d's fields; each value pairs with the label in
        ' the same position of the second array.
        Assert.Equal({"3", "1", "1", "2", "1", "2", "2", "1", "2", "1", "2", "2", "7", "2"},
                     {"lblNAlunos", "lblNRapazes", "lblNCargos", "lblNApoios", "lblNPLNM", "lblNEstrangeiros", "lblNNEE", "lblNCEI", "lblNASEA", "lblNASEB", "lblNTurmas", "lblNAnos", "lblNSumariosEmFalta", "lblNFaltas"}.Select(Function(n) Find(Of Label)(view, n).Text))
        Dim gauge = Find(Of AspPageBox)(view, "aspCumprimentoAulasPrevistas")
        Assert.StartsWith("WebComponent/Graph/GaugeGraphBlack.aspx?ID_Graf=", gauge.Path)
        Assert.Equal(72, Graf(gauge).RedLine)
        ' The expected text is built with the same Date.ToString call, so the comparison holds
        ' under any current culture.
        Assert.Equal("Dados calculados a " & New Date(2062, 3, 1).ToString, Tip(view, "aspCumprimentoAulasPrevistas"))
        Dim charts = {"aspSucesso", "aspQualidadeSucesso", "aspAbsentismo", "aspOutrasFaltas", "aspIndisciplina", "aspIndisciplina2"}.Select(Function(n) Find(Of AspPageBox)(view, n)).ToList()
        Assert.All(charts, Sub(c) Assert.StartsWith("WebComponent/Graph/SingleBarGraphDTBlack.aspx?ID_Graf=", c.Path))
        ' Each chart's data source must equal, element by element, the series list the generator
        ' produced for it, in this order.
        Assert.Equal(New Object() {d.dataSourceSucesso, d.dataSourceQualidadeSucesso, d.dataSourceAusencias, d.dataSourceOutrasFaltas, d.dataSourceIndisciplina, d.dataSourceIndisciplina2}, charts.Select(Function(c) CObj(Graf(c).DataSource)))
        Assert.Equal("Indisciplina (faltas disciplinares)", Graf(charts(5)).Titutlo)
        ' The term-3 arrow panel for disciplinary absences gets an image because its figure rose
        ' from 0 to 1.
        Assert.NotNull(Find(Of Panel)(view, "indisciplina23p").BackgroundImage)
        Assert.Equal({"Ano anterior: 0%", "Nº faltas: 1", "Nº faltas ano anterior: 0", "Nº registos ano anterior: 0", "Nº faltas ano anterior: 1"},
                     {"sucesso1p", "absentismo1p", "outrasFaltas3p", "indisciplina3p", "indisciplina21p"}.Select(Function(n) Tip(view, n)))
        ' In term mode the column headers read "1.º P" and the term-2 column stays visible, unlike
        ' semester mode.
        Assert.Equal("1.º P", Find(Of Label)(view, "lbl1P1").Text)
        Assert.True(Find(Of Label)(view, "lbl2P1").Visible)
    End Sub

    ''' <summary>
    ''' Semester mode for 2086 against 2085. The two semesters are paired with last year's periods
    ''' through PeriodoClassico 1 and 3, and the intercalary period is dropped. The view shows only
    ''' the first and third columns, renamed after the semesters.
    ''' </summary>
    <Fact>
    Public Sub SemesterModePairsSemestersByClassicTermAndRelabelsTheColumns()
        ' The keys start at 68600 and 68500, so these rows never collide with the 2061/2060 keys
        ' of the other tests.
        Seed(2086, True)
        Seed(2085, False)

        Dim gen As New DataGeneratorDocente(2086, True, Prof, "key")
        Dim d = gen.GetData()

        Assert.True(d.Semestres)
        ' The intercalary moment is left out; the second semester stands for term 3.
        Assert.Equal({"1.º S", "2.º S"}, d.dataSourceSucesso.Select(Function(s) s.SerieName))
        Assert.Equal({50.0, 100}, {"1.º S", "2.º S"}.Select(Function(p) V(d.dataSourceSucesso, p, "%")))
        Assert.Equal({50.0, 50}, {"1.º S", "2.º S"}.Select(Function(p) V(d.dataSourceQualidadeSucesso, p, "%")))
        ' The second semester's arrows live in the 3P fields, matching the PeriodoClassico of 3
        ' that Seed gives semester b+2.
        Assert.Equal({True, False, True, False}, {d.sucessoSubuiu1P, d.sucessoSubuiu3P, d.sucessoQualidadeSubuiu1P, d.sucessoQualidadeSubuiu3P})
        Assert.Equal({"Ano anterior: 0%", "Ano anterior: 100%"}, {d.sucessoSubuiu1PTooltip, d.sucessoSubuiu3PTooltip})
        Assert.Equal({3.0, 1}, {V(d.dataSourceAusencias, "1.º S", "FI"), V(d.dataSourceAusencias, "2.º S", "FJ")})
        Assert.Equal({True, False}, {d.ausenciasAumentou1P, d.ausenciasAumentou3P})
        Assert.Equal({1.0, 2}, {V(d.dataSourceOutrasFaltas, "1.º S", "FM"), V(d.dataSourceOutrasFaltas, "2.º S", "FP")})
        Assert.Equal({False, True}, {d.outrasFaltasAumentou1P, d.outrasFaltasAumentou3P})
        ' The second semester merges t2 and t3, so indiscipline is 1 + 1 = 2, against last year's
        ' single t2 record.
        Assert.Equal({2.0, 2}, {"1.º S", "2.º S"}.Select(Function(p) V(d.dataSourceIndisciplina, p, "N.º")))
        Assert.Equal({True, True}, {d.indisciplinaAumentou1P, d.indisciplinaAumentou3P})
        Assert.Equal({1.0, 2}, {"1.º S", "2.º S"}.Select(Function(p) V(d.dataSourceIndisciplina2, p, "N.º")))
        Assert.Equal({False, True}, {d.indisciplina2Aumentou1P, d.indisciplina2Aumentou3P})
        Assert.Equal({"Nº registos ano anterior: 1", "Nº faltas ano anterior: 0"}, {d.indisciplinaAumentou3PTooltip, d.indisciplina2Aumentou3PTooltip})
        Dim reg = d.lTurmas.Single(Function(t) t.nomeTurmaEscola = Regular)
        Dim voc = d.lTurmas.Single(Function(t) t.nomeTurmaEscola = Vocational)
        Assert.Equal({50.0, 50, 100, 50}, {V(reg.dataSourceMergedSucesso, "1.º S", "S"), V(reg.dataSourceMergedSucesso, "1.º S", "QS"), V(reg.dataSourceMergedSucesso, "2.º S", "S"), V(reg.dataSourceMergedSucesso, "2.º S", "QS")})
        Assert.Equal({2.0, 0, 1, 1}, {"1.º S", "2.º S"}.SelectMany(Function(p) {V(reg.dataSourceAbsentismoPorPeriodo, p, "F"), V(reg.dataSourceAbsentismoPorPeriodo, p, "FP")}))
        Assert.Equal(3.0, V(reg.dataSourceAbsentismoPorDisciplina, "MAT", "F"))
        Assert.Equal({1.0, 0, 0, 1}, {"1.º S", "2.º S"}.SelectMany(Function(p) {V(voc.dataSourceAbsentismoPorPeriodo, p, "F"), V(voc.dataSourceAbsentismoPorPeriodo, p, "FP")}))
        ' With the second semester active, each semester still counts its own days.
        Db.Exec(BdItem.Identificacao, "update OrganizacaoPeriodo set DataAtivacao = 1 where Id = 68602")
        ' A new generator is built so the data are read again after the update rather than taken
        ' from gen.
        reg = New DataGeneratorDocente(2086, True, Prof, "key").GetData().lTurmas.Single(Function(t) t.nomeTurmaEscola = Regular)
        Assert.Equal({2.0, 0, 1, 1}, {"1.º S", "2.º S"}.SelectMany(Function(p) {V(reg.dataSourceAbsentismoPorPeriodo, p, "F"), V(reg.dataSourceAbsentismoPorPeriodo, p, "FP")}))

        ' The view keeps two columns, named after the semesters, each with its arrow.
        Dim view As New DashBoardDocente()
        view.Populate(gen, User)
        ' The semester names replace "1.º P" and "3.º P". The term-2 header and arrow panel are
        ' hidden because there is no middle period.
        Assert.Equal({"1.º S", "2.º S"}, {Find(Of Label)(view, "lbl1P4").Text, Find(Of Label)(view, "lbl3P4").Text})
        Assert.False(Find(Of Label)(view, "lbl2P4").Visible)
        Assert.False(Find(Of Panel)(view, "absentismo2p").Visible)
        Assert.Equal({"Nº faltas: 1", "Nº faltas: 3"}, {Tip(view, "absentismo1p"), Tip(view, "absentismo3p")})
    End Sub

    ''' <summary>
    ''' The class filter is saved per user. On first use every class is chosen and the chooser stays
    ''' open. Unticking a class and applying saves the choice and hides the chooser, and a new view
    ''' reads it back. Each row's button switches between its summary and a chart of absences by
    ''' subject.
    ''' </summary>
    <Fact>
    Public Sub ClassFilterIsSavedPerUserAndEachRowSlidesToItsSubjectChart()
        Seed(2061, True)
        Seed(2060, False)
        Dim gen As New DataGeneratorDocente(2061, True, Prof, "key")
        ' The persistence key depends on the user name, so this key is the one the view writes
        ' under for User.
        Dim key = gen.GetData().GetKeyPreferencias(User)

        ' First use: every class (up to three) is chosen, saved, and the chooser stays open.
        Dim view As New DashBoardDocente()
        view.Populate(gen, User)
        Assert.True(Find(Of Panel)(view, "CheckTurmas").Visible)
        Assert.Equal(2, Find(Of Panel)(view, "PACtrlTurmas").Controls.OfType(Of ctrlTurmasDocente).Count)
        ' Both classes are saved as True before the user has changed anything.
        Assert.Equal(New Dictionary(Of String, Boolean) From {{Regular, True}, {Vocational, True}}, NewModelPersistence.DeSerializeModel(Of Dictionary(Of String, Boolean))(key))

        ' Unticking the regular class and applying saves the choice and leaves one row.
        Find(Of Panel)(view, "PACkbTurmas").Controls.OfType(Of CheckBox).Single(Function(c) CStr(c.Tag) = Regular).Checked = False
        Click(Find(Of Panel)(view, "btApply"))
        Assert.False(Find(Of Panel)(view, "CheckTurmas").Visible)
        Assert.Equal(New Dictionary(Of String, Boolean) From {{Regular, False}, {Vocational, True}}, NewModelPersistence.DeSerializeModel(Of Dictionary(Of String, Boolean))(key))

        ' The next view reads the saved choice.
        view = New DashBoardDocente()
        view.Populate(gen, User)
        Assert.False(Find(Of Panel)(view, "CheckTurmas").Visible)
        Dim row = Find(Of Panel)(view, "PACtrlTurmas").Controls.OfType(Of ctrlTurmasDocente).Single()
        Assert.Equal(Vocational, Find(Of Label)(row, "lblTurmaEscola").Text)
        ' The vocational pupil has nationality 724 and counts as foreign, so 1 of 1 gives 100%.
        Assert.Equal({"1", "1", "100%"}, {Find(Of Label)(row, "lblNAlunos").Text, Find(Of Label)(row, "lblNEstrangeiro").Text, Find(Of Label)(row, "lblPercEstrangeiro").Text})

        ' «/» slides to the absences by subject and back; the chart is drawn once.
        Dim voc = gen.GetData().lTurmas.Single(Function(t) t.nomeTurmaEscola = Vocational)
        Dim move = Find(Of Button)(row, "btMovePanel")
        Dim detail = Find(Of AspPageBox)(row, "aspDetail")
        Click(move)
        Assert.True(Find(Of Panel)(row, "PADetail").Visible)
        Assert.False(Find(Of Panel)(row, "PAInicial").Visible)
        Assert.StartsWith("WebComponent/Graph/LineGraphBlack.aspx?ID_Graf=", detail.Path)
        ' Assert.Same requires the chart to hold the very list returned by this GetData call, not
        ' an equal copy.
        Assert.Same(voc.dataSourceAbsentismoPorDisciplina, Graf(detail).DataSource)
        Dim path = detail.Path
        Click(move)
        Assert.True(Find(Of Panel)(row, "PAInicial").Visible)
        Click(move)
        ' An unchanged path after going back and forth shows that the detail chart was not
        ' registered a second time.
        Assert.Equal(path, detail.Path)
        ' A row whose CEI pupil has no sex recorded shows 0 %.
        Dim semSexo As New ctrlTurmasDocente()
        ' With numCEI 1 and no girls or boys set, the percentage label must show 0% rather than
        ' fail on the division.
        semSexo.Populate(New DashBoardProfessor.Turma(0, False) With {.numCEI = 1})
        Assert.Equal("0%", Find(Of Label)(semSexo, "lblPercCEI").Text)
    End Sub

End Class
