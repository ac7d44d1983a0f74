Imports System.Reflection
Imports InovarDal.Dashboard
Imports InovarMais.Core.Shared
Imports Xunit

''' <summary>
''' The Direção view (DataGeneratorDirecao and DashBoardDirecao) on one school year of rows: 2041 runs in
''' term mode (AnoLectivo dates), 2081 in semester mode (OrganizacaoPeriodo, one intercalary period).
''' Two schools; regular classes 3.º A (ESA) and 10.º B (ESB), vocational classes 11.º P (ESB) and
''' 10.º Q (ESA); students a1 F 620, a2 M 76, a3 M 724 (regular), a5 F 76, a6 M 620 (vocational).
''' </summary>
Public Class DirecaoTests
    Implements IDisposable

    ''' <summary>
    ''' Delete template where {0} is a table and {1} the column holding its test id. Every row these
    ''' tests insert keeps that column between 40000 and 49999.
    ''' </summary>
    Private Const Cleanup As String = "delete from {0} where {1} between 40000 and 49999"
    ''' <summary>
    ''' User under which DashBoardDirecao saves its class filter. Clean deletes that saved choice by
    ''' this name, so each test starts with nothing saved.
    ''' </summary>
    Private Const User As String = "dir4test"

    ''' <summary>
    ''' Cleaning first as well as in Dispose keeps rows from an interrupted run from clashing with
    ''' the inserted keys or the counts.
    ''' </summary>
    Public Sub New()
        Clean()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clean()
        ' ShowDetails windows opened from a view are top-level forms that outlive it, so any still
        ' open are disposed. The list is copied first because disposing a form changes OpenForms
        ' during the loop.
        For Each f In Windows.Forms.Application.OpenForms.OfType(Of ShowDetails).ToList()
            f.Dispose()
        Next
    End Sub

    Private Shared Sub Clean()
        ' Each value lists "Table Column" pairs for one database. Link tables without an id of
        ' their own, such as M_OfertaProfessor or M_TempoTipoFalta, are deleted by a foreign key
        ' that the seeds also keep in the test range.
        Dim tables = New Dictionary(Of BdItem, String) From {
            {BdItem.Identificacao, "I_IdentAluno PK_IdentAluno,D_PercursoEscolarAluno PK_PercursoEscolarAluno,DL54_Processo Id,DL54_Medida Id,DL54_ProcessoMedidas IdProcesso," &
                                   "M_MatriculaComportamentoAluno PK_MatriculaComportamentoAluno,M_RegistoDisciplinar PK_RegistoDisciplinar,P_ProfessorFalta PK_ProfessorFalta," &
                                   "AnoLectivo PK_AnoLectivo,OrganizacaoPeriodo Id"},
            {BdItem.EnsinoBasico, "M_Turma PK_Turma,M_Matricula PK_Matricula,C_Curso PK_Curso,C_Disciplina PK_Disciplina,C_MatrizCurricular PK_MatrizCurricular," &
                                  "M_OfertaCurricular PK_OfertaCurricular,M_OfertaTurno PK_OfertaTurno,M_OfertaProfessor FK_OfertaTurno,M_LinhaMatricula PK_LinhaMatricula," &
                                  "M_LinhaMatriculaNotas FK_LinhaMatricula,M_MatriculaFalta PK_MatriculaFalta,A_FichaApoio PK_FichaApoio"},
            {BdItem.Profissional, "M_Turma PK_Turma,M_Matricula PK_Matricula,C_Curso PK_Curso,C_Disciplina PK_Disciplina,C_MatrizCurricular PK_MatrizCurricular," &
                                  "C_DistribuicaoCurricular PK_DistribuicaoCurricular,M_OfertaCurricular PK_OfertaCurricular,M_OfertaTurno PK_OfertaTurno,M_ProfessorTurno FK_OfertaTurno," &
                                  "M_LinhaMatricula PK_LinhaMatricula,M_LinhaMatriculaFalta PK_LinhaMatriculaFalta,M_TempoTipoFalta FK_LinhaMatriculaFalta,A_FichaAlunoApoio FK_Aluno"}}
        For Each bd In tables
            ' Splits the list on commas and each pair on its space, so "M_Turma PK_Turma" becomes
            ' "delete from M_Turma where PK_Turma between 40000 and 49999". Db.Exec splits the
            ' joined text again on ";".
            Db.Exec(bd.Key, String.Join(";", bd.Value.Split(","c).Select(Function(t) String.Format(Cleanup, t.Split(" "c)(0), t.Split(" "c)(1)))))
        Next
        ' Persisted models are keyed by name and year for both seeded years, and the class choice
        ' by user, so these keys are listed exactly rather than by range.
        Db.Exec(BdItem.Identificacao, "delete from _NewModelPersistence where Pk_NewModelPersistence in ('CumprimentoDePrevistas#2041', 'SumariosEmFalta#2041', 'CumprimentoDePrevistas#2081', 'SumariosEmFalta#2081', 'TurmasVisiveisDashBoardSupervisor#" & User & "')")
    End Sub

    ''' <summary>The rows of one school year y ({0}; {1} = y + 1, {2} = y - 1).</summary>
    Private Shared Sub Seed(y As Integer)
        ' f fills {0}, {1} and {2} with the year, the next one and the previous one. For 2041,
        ' '{1}-01-10' lands in the January that falls inside the school year starting that autumn.
        Dim f = Function(s As String) String.Format(s, y, y + 1, y - 1)
        ' In the previous-year D_PercursoEscolarAluno rows, a1 and a3 have the same years as their
        ' current classes, while a2 was one year lower, giving the two repeaters expected. DL54
        ' process 40003 is inactive, and one P_ProfessorFalta row has EFalta 0.
        Db.Exec(BdItem.Identificacao, f(
            "insert into I_IdentAluno (PK_IdentAluno, nome, SEXO, ID_Nacionalidade) values (40001, 'a1', 'F', 620), (40002, 'a2', 'M', 76), (40003, 'a3', 'M', 724), (40005, 'a5', 'F', 76), (40006, 'a6', 'M', 620);" &
            "insert into D_PercursoEscolarAluno (PK_PercursoEscolarAluno, FK_Aluno, FK_AnoEscolar, AnoLectivo) values (40001, 40001, 7, {2}), (40002, 40002, 6, {2}), (40003, 40003, 14, {2});" &
            "insert into DL54_Processo (Id, IdAluno, AnoLetivo, ativo, rtp, pei, pit) values (40001, 40001, {0}, 1, 1, 1, 0), (40002, 40005, {0}, 1, 0, 0, 1), (40003, 40003, {0}, 0, 1, 1, 1);" &
            "insert into DL54_Medida (Id, IdCategoria) values (40001, 1), (40002, 3);" &
            "insert into DL54_ProcessoMedidas (IdProcesso, IdMedida, decidida) values (40001, 40001, 1), (40001, 40002, 1), (40002, 40001, 1), (40002, 40002, 0), (40003, 40002, 1);" &
            "insert into M_MatriculaComportamentoAluno (PK_MatriculaComportamentoAluno, FK_Matricula, FK_Turma, AplicacaoOrigem, Grau, Grau_Positivo, Data) values" &
            " (40001, 40001, null, 2, 2, 0, '{0}-10-04'), (40002, 40002, null, 2, 1, 1, '{1}-01-10'), (40003, 40003, null, 2, 2, null, '{1}-04-20'), (40004, 40005, 40001, 1, 3, 1, '{0}-10-05');" &
            "insert into M_RegistoDisciplinar (PK_RegistoDisciplinar, FK_Matricula, AplicacaoOrigem) values (40001, 40001, 2), (40002, 40005, 1);" &
            "insert into P_ProfessorFalta (PK_ProfessorFalta, Dia, HoraInicio, HoraTermo, FK_Professor, EFalta) values (40001, '{0}-10-04', '09:00', '10:00', 40001, 1), (40002, '{0}-10-04', '09:00', '10:00', 40001, 1), (40003, '{0}-10-05', '09:00', '10:00', 40001, 0)"))
        ' Class 3.º A (year 7, school 1) holds a1 and a2 with MAT, PT and a third subject. Class
        ' 10.º B (year 14) holds a3. Only two grade rows exist: a1's positive and a2's negative
        ' first-term grades.
        Db.Exec(BdItem.EnsinoBasico, f(
            "insert into M_Turma (PK_Turma, FK_Escola, FK_Ano, Designacao, AnoLectivo) values (40001, 1, 7, 'A', {0}), (40002, 2, 14, 'B', {0});" &
            "insert into M_Matricula (PK_Matricula, FK_Turma, FK_Aluno, FK_Nivel, Fk_SituacaoDaMatricula, AlunoComNEE, CEI, EscalaoAse, ReduzTurma) values" &
            " (40001, 40001, 40001, 7, 1, 1, 0, 'A', 1), (40002, 40001, 40002, 7, 1, 0, 1, 'B', 0), (40003, 40002, 40003, 14, 1, 1, 0, null, 0);" &
            "insert into C_Curso (PK_Curso, FK_NivelEnsino) values (40001, 2), (40002, 5);" &
            "insert into C_Disciplina (PK_Disciplina, Sigla) values (40001, 'MAT'), (40002, 'PT');" &
            "insert into C_MatrizCurricular (PK_MatrizCurricular, FK_Curso, FK_Disciplina, Ordem) values (40001, 40001, 40001, 1), (40002, 40001, 40002, 2), (40003, 40001, 379, 3), (40004, 40002, 40001, 1);" &
            "insert into M_OfertaCurricular (PK_OfertaCurricular, FK_Turma, FK_MatrizCurricular) values (40001, 40001, 40001), (40002, 40001, 40002), (40003, 40001, 40003), (40004, 40002, 40004);" &
            "insert into M_OfertaTurno (PK_OfertaTurno, FK_OfertaCurricular) values (40001, 40001), (40002, 40002), (40003, 40003), (40004, 40004);" &
            "insert into M_OfertaProfessor (FK_OfertaTurno, FK_Professor) values (40001, 40001), (40004, 40002);" &
            "insert into M_LinhaMatricula (PK_LinhaMatricula, FK_Matricula, FK_OfertaTurno, FK_SituacaoMatricula) values (40001, 40001, 40001, 1), (40002, 40001, 40002, 1), (40003, 40002, 40001, 1), (40004, 40002, 40003, 1), (40005, 40003, 40004, 1);" &
            "insert into M_LinhaMatriculaNotas (FK_LinhaMatricula, Nota1P, Nota1PPositiva) values (40001, '4', 1), (40003, '2', 0);" &
            "insert into M_MatriculaFalta (PK_MatriculaFalta, FK_LinhaMatricula, FK_TipoFalta, DataFalta, HoraInicio) values (40001, 40001, 1, '{0}-10-04', '09:00'), (40002, 40002, 4, '{1}-02-10', '10:30')," &
            " (40003, 40003, 5, '{0}-11-05', '12:00'), (40004, 40005, 3, '{1}-04-20', '14:00'), (40005, 40001, 3, '{0}-10-06', '09:00'), (40006, 40003, 1, '{1}-01-11', '10:00'), (40007, 40002, 1, '{0}-10-20', '08:15');" &
            "insert into A_FichaApoio (PK_FichaApoio, AnoLectivo, FK_Aluno, FK_Disciplina) values (40001, {0}, 40001, 40001), (40002, {0}, 40002, 40001), (40003, {0}, 40002, 40002)"))
        ' Vocational class 11.º P (year 15, ESB) holds a5, and 10.º Q (year 14, ESA) holds a6,
        ' each with TIC and EF. Absence types sit in M_TempoTipoFalta, one row per time slot of an
        ' absence.
        Db.Exec(BdItem.Profissional, f(
            "insert into M_Turma (PK_Turma, FK_EscolaAgrupamento, FK_Ano, Designacao, AnoLectivo) values (40001, 2, 15, 'P', {0}), (40002, 1, 14, 'Q', {0});" &
            "insert into C_Curso (PK_Curso, FK_NivelEnsino) values (40001, 30);" &
            "insert into C_Disciplina (PK_Disciplina, Sigla, NomeExtenso, codigointernodiscipextra) values (40001, 'TIC', 'TIC', 0), (40002, 'EF', 'EF', 0);" &
            "insert into C_MatrizCurricular (PK_MatrizCurricular, FK_Curso, FK_Disciplina, Ordem) values (40001, 40001, 40001, 1), (40002, 40001, 40002, 2);" &
            "insert into C_DistribuicaoCurricular (PK_DistribuicaoCurricular, FK_MatrizCurricular) values (40001, 40001), (40002, 40002);" &
            "insert into M_OfertaCurricular (PK_OfertaCurricular, FK_Turma, FK_DistribuicaoCurricular, cargahoraria) values (40001, 40001, 40001, 10), (40002, 40001, 40002, 10), (40003, 40002, 40001, 10), (40004, 40002, 40002, 10);" &
            "insert into M_OfertaTurno (PK_OfertaTurno, FK_OfertaCurricular) values (40001, 40001), (40002, 40002), (40003, 40003), (40004, 40004);" &
            "insert into M_ProfessorTurno (FK_OfertaTurno, FK_Professor) values (40001, 40001);" &
            "insert into M_Matricula (PK_Matricula, FK_Aluno, AlunoComNEE, AlunoCEI, EscalaoAse) values (40005, 40005, 1, 0, 'C'), (40006, 40006, 0, 0, null);" &
            "insert into M_LinhaMatricula (PK_LinhaMatricula, FK_Matricula, FK_OfertaTurno, FK_SituacaoMatricula) values (40001, 40005, 40001, 1), (40002, 40005, 40002, 1), (40003, 40006, 40003, 1), (40004, 40006, 40004, 1);" &
            "insert into M_LinhaMatriculaFalta (PK_LinhaMatriculaFalta, FK_LinhaMatricula, DataFalta) values (40001, 40001, '{0}-10-04'), (40002, 40003, '{1}-01-10'), (40003, 40002, '{1}-02-10'), (40004, 40004, '{1}-03-01');" &
            "insert into M_TempoTipoFalta (FK_LinhaMatriculaFalta, FK_TipoFalta, HoraInicio) values (40001, 1, '09:00'), (40002, 5, '10:00'), (40003, 3, '11:00'), (40004, 1, '09:30');" &
            "insert into A_FichaAlunoApoio (AnoLectivo, FK_Aluno, FK_Disciplina) values ({0}, 40005, 40001)"))
        ' Two professors with 2 and 3 missing summaries, stored under the year's key, give the
        ' numSumariosEmFalta of 5 the tests expect.
        NewModelPersistence.SerializeModel(New List(Of SumariosEmFalta) From {New SumariosEmFalta With {.idProfessor = 1, .numSumariosEmFalta = 2}, New SumariosEmFalta With {.idProfessor = 2, .numSumariosEmFalta = 3}}, SumariosEmFalta.GenerateSumarioEmFaltaKey(y))
        ' Stored compliance figures: ESA at 80 and a red line of 72.5. The view expects the red
        ' line read back as 72 and this calculation time in the gauge's tooltip.
        NewModelPersistence.SerializeModel(New CumprimentoDePrevistas With {.dataSource = New Dictionary(Of String, Double) From {{"ESA", 80}}, .percentagemRedLine = 72.5, .data = New Date(y, 11, 2, 10, 0, 0)}, CumprimentoDePrevistas.GenerateCumprimentosDePrevistasKey(y))
    End Sub

    ''' <summary>Terms whose 2nd one starts on the day of the vocational FP absence.</summary>
    Private Shared Sub SeedTerms()
        ' Term 2 starts on the day of 10.º Q's type-5 absence. The class assertions count that
        ' absence in term 2, so the boundary day belongs to the new term.
        Db.Exec(BdItem.Identificacao, "insert into AnoLectivo (PK_AnoLectivo, Ano, P1DataInicio, P2DataInicio, P3DataInicio, P3DataFim) values (40001, 2041, '2041-09-10', '2042-01-10', '2042-04-01', '2042-06-30')")
        ' 2041 is before 2080, so school 1 counts it in terms, taken from these AnoLectivo dates.
        ' The row must exist before Seed's data is read.
        Seed(2041)
    End Sub

    ''' <summary>"name k=v k=v; ..." in list order.</summary>
    Private Shared Function Series(infos As List(Of GraphCache.Info)) As String
        ' Each series reads as its name followed by key=value pairs. List order is kept, so the
        ' asserted strings also check the order in which series are produced.
        Return String.Join("; ", infos.Select(Function(i) i.SerieName & " " & String.Join(" ", i.DicValues.Select(Function(kv) kv.Key & "=" & kv.Value))))
    End Function

    ''' <summary>"k=v; ..." in key order.</summary>
    Private Shared Function Pairs(Of K, V)(d As Dictionary(Of K, V)) As String
        ' Sorting by key makes the text independent of dictionary order. String keys sort as text,
        ' which is why "10.º" and "11.º" come before "3.º".
        Return String.Join("; ", d.OrderBy(Function(kv) kv.Key).Select(Function(kv) kv.Key.ToString() & "=" & kv.Value.ToString()))
    End Function

    Private Shared Function Turma(data As DashBoardSupervisor, idAno As Integer, pro As Boolean) As DashBoardSupervisor.Turma
        ' Year plus the vocational flag picks one class. Single throws if none or several match,
        ' and the two classes of year 14 differ only in that flag.
        Return data.lTurmas.Single(Function(t) t.idAno = idAno AndAlso t.isProfissional = pro)
    End Function

    ''' <summary>The named control nearest to owner (the class rows repeat some names of the view).</summary>
    Private Shared Function Find(owner As Windows.Forms.Control, name As String) As Windows.Forms.Control
        ' Searches one depth of children at a time and stops at the first depth with a match, so a
        ' name repeated inside class rows resolves to the shallower control. Two matches at one
        ' depth make Single throw, and no match anywhere throws ArgumentException.
        Dim level = owner.Controls.Cast(Of Windows.Forms.Control)().ToList()
        Do
            Dim hit = level.Where(Function(c) c.Name = name).ToList()
            If hit.Any() Then Return hit.Single()
            level = level.SelectMany(Function(c) c.Controls.Cast(Of Windows.Forms.Control)()).ToList()
        Loop While level.Any()
        Throw New ArgumentException(name)
    End Function

    Private Shared Function Texts(owner As Windows.Forms.Control, ParamArray names As String()) As String()
        ' Texts of several named controls, in the order given, for one array assert.
        Return names.Select(Function(n) Find(owner, n).Text).ToArray()
    End Function

    Private Shared Sub Click(owner As Windows.Forms.Control, name As String)
        Ui.Click(Find(owner, name))
    End Sub

    ''' <summary>The session entry a chart box points at, after checking the page it shows.</summary>
    Private Shared Function Chart(owner As Windows.Forms.Control, name As String, page As String) As GraphCache
        ' The box's Path must name the expected graph page. The ID_Graf value after the first "="
        ' is the key of the GraphCache the view stored in the session.
        Dim path = CType(Find(owner, name), Gizmox.WebGUI.Forms.Hosts.AspPageBox).Path
        Assert.StartsWith("WebComponent/Graph/" & page & ".aspx?ID_Graf=", path)
        Return SessionH.GrafSession(path.Substring(path.IndexOf("=") + 1))
    End Function

    Private Shared Function View() As DashBoardDirecao
        ' Seeds 2041 and returns a view already populated under the test user, for the tests that
        ' click through it.
        SeedTerms()
        Dim v As New DashBoardDirecao
        v.Populate(New DataGeneratorDirecao(2041, True, True, "key").data, User)
        Return v
    End Function

    <Fact>
    Public Sub TermYearGivesTheSchoolsFigures()
        SeedTerms()

        Dim data = New DataGeneratorDirecao(2041, True, True, "key").data

        ' Unidade orgânica and population: five students, one per row of each kind.
        Assert.Equal({5, 3, 4, 2, 3}, {data.numAlunos, data.numRapazes, data.numTurmas, data.numEscolas, data.numCurriculos})
        ' Teachers 40001 (in both databases) and 40002 give 2. Class A's two pupils count as 1.º
        ' ciclo, a5 and a6 as vocational, and a3 alone as secundário (year 14 is a level 5 year).
        Assert.Equal({2, 2, 2, 1}, {data.numDocentes, data.num1Ciclo, data.numProfissional, data.numSecundario})
        ' Foreign pupils by nationality code: a2 and a5 are 76 and a3 is 724. Code 620 is not
        ' listed.
        Assert.Equal("76=2; 724=1", Pairs(data.lEstrangeiros))
        ' NEE comes from AlunoComNEE on a1, a3 and a5, of whom only a1 has ReduzTurma. a2 is the
        ' CEI pupil.
        Assert.Equal({3, 1, 2, 1, 1}, {data.numNEE, data.numNEE_Redutores, data.numNEE_NaoRedutores, data.numCEI, data.numPLNM})
        ' One pupil in each of escalões A, B and C. a3 and a6 have none and are not listed.
        Assert.Equal("A=1; B=1; C=1", Pairs(data.lASE))
        ' Support sheets belong to a1, a2 and a5. a2 has two but is counted once as a pupil.
        Assert.Equal({2, 3}, {data.numRepetentes, data.numEmApoio})
        ' Keyed by current year: a1 in 7 and a3 in 14.
        Assert.Equal("7=1; 14=1", Pairs(data.lRepetentes))
        ' Counted per sheet, so a2 appears under both MAT and PT.
        Assert.Equal("MAT=2; PT=1; TIC=1", Pairs(data.lApoioDisciplina))
        ' a1's one sheet and a2's two in year 7 give 3, and a5's vocational sheet gives 15=1.
        Assert.Equal("7=3; 15=1", Pairs(data.lApoioNivel))
        ' Only active processes count: a1 (rtp and pei) and a5 (pit). a3's inactive process, with
        ' all three flags set, is left out.
        Assert.Equal({2, 1, 1, 1}, {data.numAlunosDL54, data.RTP, data.PEI, data.PIT})
        Assert.Equal("1=1; 3=1", Pairs(data.lDL54NivelMedida))
        ' Years of the pupils with active processes: a1 in 7 and a5 in 15.
        Assert.Equal("7=1; 15=1", Pairs(data.lDL54Ano))

        ' Até hoje.
        Assert.Equal({3, 2, 2, 2, 1, 5}, {data.numFaltasDisciplinares, data.numRegistosComportamento_Negativo, data.numRegistosComportamento_Positivo, data.numAcoesDisciplinares, data.numFaltas, data.numSumariosEmFalta})
        Assert.Equal("1C=1; Secundário=2", Pairs(data.lFaltasDisciplinares_Ciclo))
        Assert.Equal("10.º=1; 11.º=1; 3.º=1", Pairs(data.lFaltasDisciplinares_Ano))
        Assert.Equal("1.º P=1; 2.º P=1; 3.º P=1", Pairs(data.lFaltasDisciplinares_Periodo))
        ' Two records with Grau_Positivo 1 are positive. The one with 0 and the one with null both
        ' count as negative.
        Assert.Equal("Negativo=2; Positivo=2", Pairs(data.lRegistosComp_PN))
        ' The four records have grades 2, 1, 2 and 3.
        Assert.Equal("1=1; 2=2; 3=1", Pairs(data.lRegistosComp_Grau))
        ' Every term lists both signs, with 0 where none fall. The positive record dated on term
        ' 2's first day counts in term 2.
        Assert.Equal("1.º P (-)=1; 1.º P (+)=1; 2.º P (-)=0; 2.º P (+)=1; 3.º P (-)=1; 3.º P (+)=0", Pairs(data.lRegistosComp_Periodo))

        ' The three donuts: a regular and a vocational absence on one Friday and one Saturday.
        Assert.Equal("Masculino Masculino=2; Feminino Feminino=4", Series(data.dataSourceFaltasPorGenero))
        Assert.Equal("2ª 2ª=1; 3ª 3ª=0; 4ª 4ª=0; 5ª 5ª=0; 6ª 6ª=2; Sab Sab=2", Series(data.dataSourceFaltasPorDiaDaSemana))
        ' Hours group by HoraInicio, so 08:15 goes to 08H and 09:30 to 09H. No type-5 absence
        ' appears: the 12:00 one has no key, and 10H counts two of the three absences starting at
        ' 10.
        Assert.Equal("08H 08H=1; 09H 09H=4; 10H 10H=2; 11H 11H=1; 14H 14H=1", Series(data.dataSourceFaltasPorTempo))
        Assert.Equal(New Date(2041, 11, 2, 10, 0, 0), data.dataDeCalculoCumprimentoDeAulas)
        ' The stored 72.5 is expected back as 72.
        Assert.Equal(72, data.dataSourceCumprimentoDeAulas.Single().RedLine)

        ' Per class, by term.
        Dim t1 = Turma(data, 7, False)
        ' The name is year and designation, a new line, then the school acronym. Vocational
        ' classes add the "Pro - " prefix.
        Assert.Equal("3.º A" & Environment.NewLine & "ESA", t1.nomeTurmaEscola)
        ' Traced through class A: type 1 and 4 absences count as F, type 3 as FP and type 5 as
        ' neither. Term 1 has two type 1, a type 3 and a type 5; term 2 has a type 4 and a type 1.
        Assert.Equal("1 P F=2 FP=1; 2 P F=2 FP=0", Series(t1.dataSourceAbsentismoPorPeriodo.OrderBy(Function(i) i.SerieName).ToList()))
        ' By subject, the year's total: MAT and PT each have an F in terms 1 and 2.
        Assert.Equal("MAT F=2 FP=1; PT F=2 FP=0", Series(t1.dataSourceAbsentismoPorDisciplina))
        ' a1's positive and a2's negative first-term grades split success 50 / 50.
        Assert.Equal("1 P S=50 QS=50", Series(t1.dataSourceMergedSucesso))
        ' Behaviour records 40001 and 40002 are on class A's enrolments, one negative and one
        ' positive.
        Assert.Equal({1, 1, 1, 1}, {t1.numRegistosComportamento_negativo, t1.numRegistosComportamento_positivo, t1.numFaltasDisciplinares, t1.numAcoesDisciplinares})
        Dim tp = Turma(data, 15, True)
        Assert.Equal("Pro - 11.º P" & Environment.NewLine & "ESB", tp.nomeTurmaEscola)
        ' Only a5's term-1 type-1 TIC absence is expected; the term-2 EF row of type 3 is not.
        Assert.Equal("1 P F=1 FP=0", Series(tp.dataSourceAbsentismoPorPeriodo))
        ' 10.º Q's type-5 absence falls on term 2's first day and is expected there as FP, beside
        ' the type-1 F.
        Assert.Equal("2 P F=1 FP=1", Series(Turma(data, 14, True).dataSourceAbsentismoPorPeriodo))

        ' A year with no enrolments loads with no pupils (an empty IN list matches nothing).
        Db.Exec(BdItem.Identificacao, "insert into AnoLectivo (PK_AnoLectivo, Ano, P1DataInicio, P2DataInicio, P3DataInicio, P3DataFim) values (40002, 2044, '2044-09-10', '2045-01-01', '2045-04-01', '2045-06-30')")
        ' AnoLectivo id 40002 stays inside the range Clean deletes.
        Assert.Equal(0, New DataGeneratorDirecao(2044, True, True, "key").data.numAlunos)
    End Sub

    <Fact>
    Public Sub WeekdayAndSexDonutsCountTheSameVocationalAbsences()
        SeedTerms()
        ' The Friday vocational absence spans a second time slot; the Saturday one is of an
        ' enrolment in situation 8.
        Db.Exec(BdItem.Profissional, "insert into M_TempoTipoFalta (FK_LinhaMatriculaFalta, FK_TipoFalta, HoraInicio) values (40001, 1, '10:00');" &
                "update M_LinhaMatricula set FK_SituacaoMatricula = 8 where PK_LinhaMatricula = 40004")

        Dim data = New DataGeneratorDirecao(2041, True, True, "key").data

        ' Same strings as in the first test: the extra time slot is not counted twice, and the
        ' situation-8 line still counts on Saturday.
        Assert.Equal("2ª 2ª=1; 3ª 3ª=0; 4ª 4ª=0; 5ª 5ª=0; 6ª 6ª=2; Sab Sab=2", Series(data.dataSourceFaltasPorDiaDaSemana))
        Assert.Equal("Masculino Masculino=2; Feminino Feminino=4", Series(data.dataSourceFaltasPorGenero))
    End Sub

    <Fact>
    Public Sub ASituationDateLeavesOutTheEnrolmentsEndedByThen()
        SeedTerms()
        ' a2's enrolment gets a situation date before the reference date passed below.
        Db.Exec(BdItem.EnsinoBasico, "update M_Matricula set DataSituacaoDaMatricula = '2041-12-31' where PK_Matricula = 40002")

        ' The extra argument is the date against which enrolment situations are judged, and a2's
        ' has already ended by then.
        Dim data = New DataGeneratorDirecao(2041, True, True, "key", New Date(2042, 6, 30)).data

        ' Only the positive grade of the pupil still enrolled is left.
        Assert.Equal("1 P S=100 QS=100", Series(Turma(data, 7, False).dataSourceMergedSucesso))
    End Sub

    <Fact>
    Public Sub SemesterYearCountsByTheMainPeriods()
        ' The intercalary period lies inside the first semester and is left out.
        Db.Exec(BdItem.Identificacao, "insert into OrganizacaoPeriodo (Id, AnoLetivo, Inicio, Fim, DesignacaoCurta, Intercalar) values" &
                " (40001, 2081, '2081-09-10', '2082-01-31', '1.º S', 0), (40002, 2081, '2081-11-01', '2081-11-15', 'Int', 1), (40003, 2081, '2082-02-01', '2082-06-30', '2.º S', 0)")
        ' 2081 is from 2080 on, so school 1 counts it in semesters, taken from the
        ' OrganizacaoPeriodo rows. No AnoLectivo row is seeded for it.
        Seed(2081)
        ' A second TIC absence of 10.º Q, in the other semester and of the other type.
        Db.Exec(BdItem.Profissional, "insert into M_LinhaMatriculaFalta (PK_LinhaMatriculaFalta, FK_LinhaMatricula, DataFalta) values (40005, 40003, '2082-03-02');" &
                "insert into M_TempoTipoFalta (FK_LinhaMatriculaFalta, FK_TipoFalta, HoraInicio) values (40005, 1, '09:00')")

        Dim data = New DataGeneratorDirecao(2081, True, True, "key").data

        ' Four classes, as in term mode.
        Assert.Equal(4, data.numTurmas)
        Assert.Equal("1.º S=1; 2.º S=2", Pairs(data.lFaltasDisciplinares_Periodo))
        ' The two October records and the January positive fall in 1.º S. The April one, with null
        ' Grau_Positivo, is a negative in 2.º S.
        Assert.Equal("1.º S (-)=1; 1.º S (+)=2; 2.º S (-)=1; 2.º S (+)=0", Pairs(data.lRegistosComp_Periodo))
        Dim t1 = Turma(data, 7, False)
        ' With semesters, the January type-1 absence joins the two October type-1 absences in 1.º
        ' S, next to the type-3 FP. Only the February type-4 absence is in 2.º S. The intercalary
        ' period gets no series.
        Assert.Equal("1.º S F=3 FP=1; 2.º S F=1 FP=0", Series(t1.dataSourceAbsentismoPorPeriodo))
        Assert.Equal("MAT F=2 FP=1; PT F=2 FP=0", Series(t1.dataSourceAbsentismoPorDisciplina))
        ' First-term grades appear under the first semester's short name.
        Assert.Equal("1.º S S=50 QS=50", Series(t1.dataSourceMergedSucesso))
        ' Vocational: each class keeps its own absences, F and FP apart.
        Assert.Equal("1.º S F=1 FP=0", Series(Turma(data, 15, True).dataSourceAbsentismoPorPeriodo))
        Dim tq = Turma(data, 14, True)
        ' The January type-5 absence is FP in 1.º S. The March type-1 absence and the added one
        ' are F in 2.º S.
        Assert.Equal("1.º S F=0 FP=1; 2.º S F=2 FP=0", Series(tq.dataSourceAbsentismoPorPeriodo))
        ' TIC holds the type-5 absence and the added type-1 one; EF holds the March absence.
        Assert.Equal("TIC F=1 FP=1; EF F=1 FP=0", Series(tq.dataSourceAbsentismoPorDisciplina))
    End Sub

    <Fact>
    Public Sub ViewShowsTheCountersAndPutsItsChartsInTheSession()
        SeedTerms()
        Dim data = New DataGeneratorDirecao(2041, True, True, "key").data
        Dim v As New DashBoardDirecao

        v.Populate(data, User)

        ' Pre and Vocacional show a pair as "x / y", both 0 with no such classes. Secundário shows
        ' only a3.
        Assert.Equal({"2", "4", "2", "3", "0 / 0", "2", "0", "0", "1", "0 / 0", "2"}, Texts(v, "lblNEscolas", "lblNTurmas", "lblNDocentes", "lblNCurriculos", "lblNPre", "lblN1Ciclo", "lblN2Ciclo", "lblN3Ciclo", "lblNSecundario", "lblNVocacional", "lblNProfissional"))
        ' lblNEstrangeiro "3 / 2" is three foreign pupils over two nationalities. lblNASEA sums
        ' escalões A, B and C into 3.
        Assert.Equal({"5", "3", "2", "3", "3 / 2", "1", "3", "1", "3", "2"}, Texts(v, "lblNAlunos", "lblNRapazes", "lblNRepetentes", "lblNEmApoio", "lblNEstrangeiro", "lblNPLNM", "lblNNEE", "lblNCEI", "lblNASEA", "lblDL54"))
        ' lblNRegistosComportamento shows negative / positive.
        Assert.Equal({"3", "2 / 2", "2", "5", "1"}, Texts(v, "lblNFaltasDisciplinares", "lblNRegistosComportamento", "lblNAcoesDisciplinares", "lblNSumariosEmFalta", "lblNFaltas"))
        ' Assert.Same shows the session graph entry holds the generator's own list, not a rebuilt
        ' one.
        Assert.Same(data.dataSourceFaltasPorGenero, Chart(v, "aspFaltasPorGenero", "DonutGraphBlack").DataSource)
        Assert.Same(data.dataSourceFaltasPorDiaDaSemana, Chart(v, "aspFaltasPorDiaDaSemana", "DonutGraphBlack").DataSource)
        Assert.Same(data.dataSourceFaltasPorTempo, Chart(v, "aspFaltasPorTempoDoDia", "DonutGraphBlack").DataSource)
        Dim gauge = Chart(v, "aspCumprimentoAulasPrevistas", "GaugeGraphBlack")
        ' Trim drops the leading space left by the series' empty name, and RedLine reads back 72.
        Assert.Equal({"ESA=80", "72"}, {Series(gauge.DataSource).Trim(), CStr(gauge.RedLine)})
        Assert.Same(data.dataSourceAtividadesRealizadas, Chart(v, "aspAtividadesRealizadasPAA", "GaugeGraphBlack").DataSource)
        ' ToolTip1 is non-public, so it is read by reflection.
        Dim tips = CType(GetType(DashBoardDirecao).GetProperty("ToolTip1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(v), Windows.Forms.ToolTip)
        ' The expected text uses the same Date.ToString call, so it follows the current culture
        ' just as the view does.
        Assert.Equal("Dados calculados a " & New Date(2041, 11, 2, 10, 0, 0).ToString, tips.GetToolTip(Find(v, "aspCumprimentoAulasPrevistas")))
    End Sub

    <Fact>
    Public Sub CharacterisationMarkersOpenTheirPanels()
        Dim v = View()
        ' Every characterisation marker opens its panel inside pnlDetailsCaract.
        Dim panel = Find(v, "pnlDetailsCaract")

        Click(v, "pnlDetalhe")
        Dim estrangeiros = panel.Controls.OfType(Of Estrangeiros).Single()
        Assert.Equal("Número de nacionalidades: 2", Find(estrangeiros, "lblNumNacionalides").Text)
        ' The tree chart has one series with an empty name, keyed by nationality names looked up
        ' from codes 76 and 724.
        Assert.Equal(" Brasileira=2 Espanhola=1", Series(Chart(estrangeiros, "AspPageBox1", "TreeGraphBlack").DataSource))
        ' The list shows nationality names next to their counts.
        Assert.Equal({"Espanhola 1", "Brasileira 2"}, Find(estrangeiros, "pnlListaNacionalidades").Controls.OfType(Of ctrlLinhaNac).Select(Function(c) Find(c, "lblDesc").Text & " " & Find(c, "lblVal").Text))
        ' Two ids with one name add up in the chart.
        Db.Exec(BdItem.Identificacao, "replace into Nacionalidade_Misi (IdNacionalidade, Nacionalidade) values (40076, 'Brasileira')")
        ' Populate takes code-to-count pairs. After the name lookup, 2 + 1 merge into one
        ' Brasileira of 3.
        estrangeiros.Populate(New Dictionary(Of Integer, Integer) From {{76, 2}, {40076, 1}})
        Assert.Equal(" Brasileira=3", Series(Chart(estrangeiros, "AspPageBox1", "TreeGraphBlack").DataSource))

        Click(v, "pnlDetalheRepetentes")
        Dim repetentes = panel.Controls.OfType(Of Repetentes).Single()
        ' Repeaters by level: a1 in 1C (year 7) and a3 in secundário (year 14).
        Assert.Equal("1C 1C=1; Secundário Secundário=1", Series(Chart(repetentes, "AspPageBox1", "DonutGraphDTBlack").DataSource))
        ' By year label: year 7 reads "3.º" and year 14 reads "10.º".
        Assert.Equal("3.º N.º repetentes=1; 10.º N.º repetentes=1", Series(Chart(repetentes, "AspPageBox2", "SingleBarGraphDTBlack").DataSource))
        ' The table icon opens the rows in a window that stays until its "X".
        Click(repetentes, "pnlDetalhe2")
        ' Exactly one ShowDetails must be open. Dispose removes any left over if an assert fails.
        Dim details = Windows.Forms.Application.OpenForms.OfType(Of ShowDetails).Single()
        Assert.Equal({"10.º 1", "3.º 1"}, Find(details, "pnlLinhas").Controls.OfType(Of ctrlLinhaNac).Select(Function(c) Find(c, "lblDesc").Text & " " & Find(c, "lblVal").Text))
        Assert.True(details.Visible)
        Click(details, "lblClose")
        ' Closing disposes the window, not merely hides it.
        Assert.True(details.IsDisposed)

        Click(v, "pnlDetalheEmApoio")
        Dim apoio = panel.Controls.OfType(Of EmApoio).Single()
        ' By year: three sheets in 3.º and a5's one in 11.º.
        Assert.Equal("3.º 3.º=3; 11.º 11.º=1", Series(Chart(apoio, "AspPageBox1", "DonutGraphDTBlack").DataSource))
        Assert.Equal("MAT Em apoio=2; PT Em apoio=1; TIC Em apoio=1", Series(Chart(apoio, "AspPageBox2", "SingleBarGraphDTBlack").DataSource))

        Click(v, "pnlDetalheASE")
        Assert.Equal({"A 1", "B 1", "C 1"}, Find(panel.Controls.OfType(Of ASE).Single(), "flow").Controls.OfType(Of Box).Select(Function(b) Find(b, "lblLegenda").Text & " " & Find(b, "lblValor").Text))
        ' Opening ASE sets the panel's height to 90.
        Assert.Equal(90, panel.Height)

        Click(v, "pnlDetalheNEE")
        ' Two NEE pupils without ReduzTurma and one with it.
        Assert.Equal({"2", "1"}, Texts(panel.Controls.OfType(Of NEE).Single(), "lblNRedutor", "lblRedutor"))

        Click(v, "pnlDetalheDL54")
        Dim dl54 = panel.Controls.OfType(Of DL54).Single()
        ' Among the categories, Seletivas is listed with 0.
        Assert.Equal("Universais Universais=1; Seletivas Seletivas=0; Adicionais Adicionais=1", Series(Chart(dl54, "AspPageBox1", "DonutGraphDTBlack").DataSource))
        Assert.Equal("1C 1C=1; Secundário Secundário=1", Series(Chart(dl54, "AspPageBox2", "DonutGraphDTBlack").DataSource))
        Assert.Equal("3.º 3.º=1; 11.º 11.º=1", Series(Chart(dl54, "AspPageBox3", "DonutGraphDTBlack").DataSource))
        ' RTP, PEI and PIT each count one active process.
        Assert.Equal({"1", "1", "1"}, {"pnlRPT", "pnlPEI", "pnlPIT"}.Select(Function(n) Find(Find(dl54, n), "lblValor").Text))
        ' Height 260 and a single child show that each marker replaces the panel's content instead
        ' of adding to it.
        Assert.Equal({260, 1}, {panel.Height, panel.Controls.Count})
    End Sub

    <Fact>
    Public Sub DisciplineToggleAndLevelMarkersOpenAndClose()
        Dim v = View()
        Dim faltas = Find(v, "pnlDetalheFaltas")

        Click(v, "pnlDetalheDisciplinares")
        Dim fd = faltas.Controls.OfType(Of FaltasDisciplinares).Single()
        Dim rc = faltas.Controls.OfType(Of RegistosComportamento).Single()
        ' The discipline marker shows the shared absences panel with FaltasDisciplinares visible
        ' and RegistosComportamento hidden.
        Assert.Equal({True, True, False}, {faltas.Visible, fd.Visible, rc.Visible})
        Assert.Equal("1.º P 1.º P=1; 3.º P 3.º P=1; 2.º P 2.º P=1", Series(Chart(fd, "AspPageBox3", "DonutGraphDTBlack").DataSource))
        Click(v, "pnlDetalheComportamentos")
        ' The behaviour marker swaps which child is visible, without hiding the panel.
        Assert.Equal({True, False, True}, {faltas.Visible, fd.Visible, rc.Visible})
        Assert.Equal("Negativo Negativo=2; Positivo Positivo=2", Series(Chart(rc, "AspPageBox1", "DonutGraphDTBlack").DataSource))
        ' By year, 11.º is listed with 0.
        Assert.Equal("3.º 3.º=1; 10.º 10.º=1; 11.º 11.º=0", Series(Chart(rc, "AspPageBox5", "DonutGraphDTBlack").DataSource))
        Click(rc, "pnlSwitch")
        ' pnlSwitch swaps the chart box shown, hiding AspPageBox3 and showing AspPageBox5.
        Assert.Equal({False, True}, {Find(rc, "AspPageBox3").Visible, Find(rc, "AspPageBox5").Visible})
        Click(v, "pnlDetalheComportamentos")
        ' Clicking the open marker again hides the whole panel.
        Assert.False(faltas.Visible)

        Dim area = Find(v, "PAUnidadeOrganica")
        Click(v, "pnlDetalhe1C")
        ' The 1C marker grows the unidade orgânica area to 270, and a second click returns it to
        ' 105.
        Assert.Equal(270, area.Height)
        Dim linha = Find(v, "flowEscolas").Controls.OfType(Of LinhaEscola).Single()
        ' Only Escola A has 1C pupils: class A's two, all in the third year.
        Assert.Equal({"Escola A: 2", "0", "0", "2", "0"}, Texts(linha, "lblNomeEscola", "lblTitulo1", "lblTitulo2", "lblTitulo3", "lblTitulo4"))
        Assert.Equal("1.º Ano 1.º Ano=0; 2.º Ano 2.º Ano=0; 3.º Ano 3.º Ano=2; 4.º Ano 4.º Ano=0", Series(Chart(v, "AspPageBoxDetalheAno", "DonutGraphBlack").DataSource))
        Click(v, "pnlDetalhe1C")
        Assert.Equal(105, area.Height)
        Click(v, "pnlDetalhePro")
        ' Row order is not asserted, so the school names are sorted first.
        Assert.Equal({"Escola A: 1", "Escola B: 1"}, Find(v, "flowEscolas").Controls.OfType(Of LinhaEscola).Select(Function(l) Find(l, "lblNomeEscola").Text).OrderBy(Function(x) x))
        Assert.Equal("10.º Ano 10.º Ano=1; 11.º Ano 11.º Ano=1; 12.º Ano 12.º Ano=0", Series(Chart(v, "AspPageBoxDetalheAno", "DonutGraphBlack").DataSource))
    End Sub

    <Fact>
    Public Sub ClassFilterSavesTheChoiceAndRebuildsTheRows()
        Dim v = View()
        ' Re-queried on each call because Apply rebuilds the class rows.
        Dim rows = Function() Find(v, "PACtrlTurmas").Controls.OfType(Of ctrlTurmas).Select(Function(c) Find(c, "lblTurmaEscola").Text).ToArray()
        Dim t1 = "3.º A" & Environment.NewLine & "ESA"
        Dim tp = "Pro - 11.º P" & Environment.NewLine & "ESB"
        ' With nothing saved, the three lowest years are chosen and the chooser is shown.
        Assert.Equal(3, rows().Length)
        Assert.Contains(t1, rows())
        Assert.True(Find(v, "CheckTurmas").Visible)

        Click(v, "btApply")
        ' btTurmas opens the chooser again after the unchanged Apply.
        Click(v, "btTurmas")
        Assert.True(Find(v, "CheckTurmas").Visible)
        ' Each checkbox's Tag holds its row's label, used as the key here.
        Dim boxes = Find(v, "PACkbTurmas").Controls.OfType(Of Windows.Forms.CheckBox).ToDictionary(Function(c) CStr(c.Tag))
        boxes(t1).Checked = False
        boxes(tp).Checked = True
        Click(v, "btApply")

        Assert.False(Find(v, "CheckTurmas").Visible)
        Assert.DoesNotContain(t1, rows())
        Assert.Contains(tp, rows())
        ' The choice is read back through a new DashBoardSupervisor for the same user, so it must
        ' have been stored.
        Dim saved = (New DashBoardSupervisor).GetConfigEscolas(User)
        Assert.Equal({False, True}, {saved(t1), saved(tp)})
        Dim row = Find(v, "PACtrlTurmas").Controls.OfType(Of ctrlTurmas).Single(Function(c) Find(c, "lblTurmaEscola").Text = tp)
        ' a5 is the class's only pupil and is female, giving 1, 1 and 100%.
        Assert.Equal({"1", "1", "100%"}, Texts(row, "lblNAlunos", "lblNMulheres", "lblPercMulheres"))
        ' Only the term-1 F absence, as in the generator's own figures for this class.
        Assert.Equal("1 P F=1 FP=0", Series(Chart(row, "aspAbsentismo", "MultipleBarGraphBlack").DataSource))
        ' The «/» button slides to the absences by subject.
        Click(row, "btMovePanel")
        Assert.Equal({False, True}, {Find(row, "PAInicial").Visible, Find(row, "PADetail").Visible})
        ' Only TIC's absence appears; EF's type-3 row does not.
        Assert.Equal("TIC F=1 FP=0", Series(Chart(row, "aspDetail", "LineGraphBlack").DataSource))
        ' A row whose CEI pupil has no sex recorded shows 0 %.
        Dim semSexo As New ctrlTurmas()
        semSexo.Populate(New DashBoardSupervisor.Turma With {.numCEI = 1})
        ' A class whose CEI pupil has no sex recorded shows 0%.
        Assert.Equal("0%", Find(semSexo, "lblPercCEI").Text)
    End Sub

End Class
