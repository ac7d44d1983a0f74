Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports InovarMais.Core.Shared
Imports Xunit

''' <summary>
''' The class-director view: DataGeneratorDT's figures for a regular and a vocational class, in
''' term mode (2051) and semester mode (2083), and DashBoardDiretorTurma with its detail panels.
''' Keys 50000-50099 belong to 2051, 50500-50599 to 2083.
''' </summary>
Public Class DiretorTurmaTests
    Implements IDisposable

    ''' <summary>
    ''' Seed gives this year the key base 50000; any other year, Semestres included, gets 50500.
    ''' </summary>
    Private Const Termos As Integer = 2051
    Private Const Semestres As Integer = 2083

    ' Pupils, enrolments, absences, behaviour records, agenda, accesses, DL54 and grades of one
    ' regular class 'DT' (school 1, year 11) and one vocational class 'PDT' (school 2, year 14).
    ' @@nn is the year's key base + nn; D1, D2, D3 fall in the 1st, 2nd and 3rd term (1st, 2nd
    ' and 2nd semester); D2 is the day the 2nd term and the 2nd semester start. Dates after today count in the "last 7 days" too.
    Private Const Ident As String =
        "insert into I_IdentAluno (PK_IdentAluno, nome, numeroprocesso, SEXO, ID_Nacionalidade) values (@@01,'Ana Silva','P01','F',620),(@@02,'Bruno Costa','P02','M',76),(@@03,'Carla Dias','P03','F',724),(@@04,'Duarte Melo','P04','M',620),(@@05,'Hugo Reis','P05','M',620),(@@11,'Eva Rocha','P11','F',620),(@@12,'Filipe Sa','P12','M',76),(@@13,'Gil Lopes','P13','M',620);" &
        "insert into M_MatriculaComportamentoAluno (PK_MatriculaComportamentoAluno, FK_Matricula, FK_Turma, AplicacaoOrigem, Grau, Grau_Positivo, Data) values (@@01,@@01,null,2,1,0,'{T0}'),(@@02,@@02,null,2,1,1,'{T0}'),(@@03,@@01,null,1,1,null,'{T0}'),(@@04,@@01,null,2,1,0,'{D1}'),(@@06,null,@@01,1,1,0,'{D2}');" &
        "insert into D_PercursoEscolarAluno (PK_PercursoEscolarAluno, FK_Aluno, FK_AnoEscolar, AnoLectivo) values (@@01,@@02,9,{Y-3}),(@@02,@@02,9,{Y-4});" &
        "insert into D_RegistoDeEntradaConsulta (PK_RegistoDeEntradaConsulta, IdAluno, DataEntrada) values (@@01,@@01,'{N}'),(@@02,@@02,'{T2}'),(@@03,@@01,'{T10}'),(@@04,@@11,'{N}');" &
        "insert into DL54_Processo (Id, IdAluno, AnoLetivo, ativo, rtp, pei, pit) values (@@01,@@01,{Y},1,1,1,0),(@@02,@@02,{Y},1,1,0,1),(@@03,@@03,{Y},0,1,1,1),(@@11,@@12,{Y},1,0,0,1);" &
        "insert into DL54_Medida (Id, IdCategoria) values (@@01,1),(@@02,3);" &
        "insert into DL54_ProcessoMedidas (IdProcesso, IdMedida, decidida) values (@@01,@@01,1),(@@01,@@02,1),(@@02,@@01,1),(@@02,@@02,0),(@@11,@@02,1);" &
        "insert into AnoLectivo (PK_AnoLectivo, Ano, P1DataInicio, P2DataInicio, P3DataInicio, P3DataFim) values (@@01,{Y},'{Y}-09-15','{Y+1}-02-07','{Y+1}-04-10','{Y+1}-06-30');" &
        "insert into OrganizacaoPeriodo (Id, AnoLetivo, Inicio, Fim, DesignacaoCurta, Designacao, Intercalar, Nivel) values (@@01,{Y},'{Y}-09-15','{Y+1}-02-06','1.º S','1.º semestre',0,1),(@@02,{Y},'{Y+1}-02-07','{Y+1}-06-30','2.º S','2.º semestre',0,1),(@@03,{Y},'{Y}-11-01','{Y}-11-05','Int','Intercalar',1,2)"

    ''' <summary>
    ''' Besides 'DT', 'X' is last year's class holding Ana's earlier enrolment, 'SO' holds only
    ''' Hugo's enrolment and 'NP' has no enrolments at all; the last two back the empty-marker test.
    ''' Enrolments use situations 1, 8, 6 and 2, the two dated ones with a fixed 2020 date, and
    ''' absences are dated either relative to today (T0 to T10) or on D1 to D3.
    ''' </summary>
    Private Const Regular As String =
        "insert into M_Turma (PK_Turma, FK_Escola, FK_Ano, Designacao, AnoLectivo) values (@@01,1,11,'DT',{Y}),(@@02,1,11,'X',{Y-1}),(@@03,1,11,'SO',{Y}),(@@04,1,11,'NP',{Y});" &
        "insert into M_Matricula (PK_Matricula, FK_Turma, FK_Aluno, FK_Nivel, Fk_SituacaoDaMatricula, DataSituacaoDaMatricula, AlunoComNEE, CEI, EscalaoAse, ReduzTurma) values (@@01,@@01,@@01,11,1,null,1,0,'A',1),(@@02,@@01,@@02,11,8,null,1,1,'B',0),(@@03,@@01,@@03,11,6,'2020-01-01',1,0,'C',null),(@@04,@@01,@@04,11,2,'2020-01-01',1,1,'A',1),(@@05,@@02,@@01,11,1,null,0,0,null,null),(@@06,@@03,@@05,11,1,null,0,0,null,null);" &
        "insert into M_OfertaTurno (PK_OfertaTurno, FK_OfertaCurricular) values (@@01,@@01),(@@02,@@02),(@@03,@@03);" &
        "insert into M_OfertaCurricular (PK_OfertaCurricular, FK_Turma, FK_MatrizCurricular) values (@@01,@@01,@@01),(@@02,@@01,@@02),(@@03,@@01,@@03);" &
        "insert into C_MatrizCurricular (PK_MatrizCurricular, FK_Disciplina) values (@@01,@@01),(@@02,379),(@@03,@@02);" &
        "insert into C_Disciplina (PK_Disciplina, Sigla, NomeReduzido) values (@@01,'MAT','Mat'),(@@02,'POR','Port');" &
        "insert into M_LinhaMatricula (PK_LinhaMatricula, FK_Matricula, FK_OfertaTurno, FK_SituacaoMatricula) values (@@01,@@01,@@01,1),(@@02,@@02,@@01,1),(@@03,@@03,@@01,1),(@@04,@@01,@@02,1),(@@05,@@02,@@02,1),(@@06,@@01,@@03,1);" &
        "insert into M_LinhaMatriculaNotas (FK_LinhaMatricula, Nota1P, Nota2P, Nota3P, Nota1PPositiva, Nota2PPositiva, Nota3PPositiva) values (@@01,'4','2','5',1,0,1),(@@02,'3','2','2',1,0,0),(@@03,'2','4',null,0,1,null);" &
        "insert into M_MatriculaFalta (PK_MatriculaFalta, FK_LinhaMatricula, FK_TipoFalta, DataFalta) values (@@01,@@01,3,'{T0}'),(@@02,@@01,3,'{T1}'),(@@03,@@01,3,'{T10}'),(@@04,@@06,3,'{T0}'),(@@05,@@02,1,'{T0}'),(@@06,@@03,4,'{T2}'),(@@07,@@02,1,'{T10}'),(@@08,@@06,1,'{D1}'),(@@09,@@02,4,'{D2}'),(@@10,@@03,2,'{D1}'),(@@11,@@01,5,'{D3}'),(@@12,@@01,3,'{D2}'),(@@13,@@02,3,'{T10}');" &
        "insert into M_AdicaoCurriculoAluno (FK_Matricula) values (@@01),(@@03);" &
        "insert into A_FichaApoio (PK_FichaApoio, AnoLectivo, FK_Aluno, FK_Disciplina) values (@@01,{Y},@@01,@@01),(@@02,{Y},@@01,@@02),(@@03,{Y},@@02,@@01),(@@04,{Y},@@04,@@01);" &
        "insert into P_ProfessorAgenda (FK_Turma, Descricao, Data) values (@@01,'Teste','{T0} 10:00:00'),(@@01,'Teste','{T0} 10:00:00'),(@@01,'Visita','{T3}'),(@@01,'Antiga','{T10}');" &
        "insert into AvaliacaoNotas (Id, maximobase100, valor) values (@@01,80,'4'),(@@02,40,'2'),(@@03,95,'5'),(@@04,60,'3');" &
        "insert into Avaliacao (Id, Matricula, AnoLectivo, NotaId, Momento) values (@@01,@@01,{Y},@@01,@@01),(@@02,@@02,{Y},@@02,@@01),(@@03,@@01,{Y},@@03,@@02),(@@04,@@02,{Y},@@04,@@02),(@@05,@@03,{Y},@@02,@@02)"

    Private Const Profissional As String =
        "insert into M_Turma (PK_Turma, FK_EscolaAgrupamento, FK_Ano, Designacao, AnoLectivo) values (@@01,2,14,'PDT',{Y});" &
        "insert into M_Matricula (PK_Matricula, FK_Aluno, AlunoComNEE, AlunoCEI, EscalaoAse) values (@@01,@@11,1,0,'A'),(@@02,@@12,0,1,'B'),(@@03,@@13,1,1,'A');" &
        "insert into C_Disciplina (PK_Disciplina, Sigla, NomeExtenso) values (@@01,'MAT','Matemática'),(@@02,'POR','Português');" &
        "insert into C_MatrizCurricular (PK_MatrizCurricular, FK_Disciplina) values (@@01,@@01),(@@02,@@02);" &
        "insert into C_DistribuicaoCurricular (PK_DistribuicaoCurricular, FK_MatrizCurricular) values (@@01,@@01),(@@02,@@02);" &
        "insert into M_OfertaCurricular (PK_OfertaCurricular, FK_Turma, FK_DistribuicaoCurricular) values (@@01,@@01,@@01),(@@02,@@01,@@02);" &
        "insert into M_OfertaTurno (PK_OfertaTurno, FK_OfertaCurricular) values (@@01,@@01),(@@02,@@02);" &
        "insert into M_LinhaMatricula (PK_LinhaMatricula, FK_Matricula, FK_OfertaTurno, FK_SituacaoMatricula, DataSituacao) values (@@01,@@01,@@01,1,null),(@@02,@@02,@@01,1,null),(@@03,@@03,@@01,2,'2020-01-01'),(@@04,@@01,@@02,1,null);" &
        "insert into M_LinhaMatriculaFalta (PK_LinhaMatriculaFalta, FK_LinhaMatricula, DataFalta) values (@@01,@@01,'{T0}'),(@@02,@@01,'{T1}'),(@@03,@@04,'{T10}'),(@@04,@@02,'{T0}'),(@@05,@@03,'{T0}'),(@@06,@@02,'{T10}'),(@@07,@@01,'{D1}'),(@@08,@@02,'{D2}'),(@@09,@@02,'{D1}'),(@@10,@@01,'{D2}');" &
        "insert into M_TempoTipoFalta (FK_LinhaMatriculaFalta, FK_TipoFalta) values (@@01,3),(@@02,3),(@@02,3),(@@03,3),(@@04,1),(@@05,4),(@@06,1),(@@07,1),(@@08,4),(@@09,2),(@@10,3);" &
        "insert into A_FichaAlunoApoio (AnoLectivo, FK_Aluno, FK_Disciplina) values ({Y},@@11,@@01),({Y},@@11,@@02),({Y},@@13,@@01);" &
        "insert into P_ProfessorAgenda (FK_Turma, Descricao, Data) values (@@01,'Teste','{T0} 10:00:00')"

    ''' <summary>
    ''' One range covers both years' keys, so a single cleanup clears what either Seed call wrote.
    ''' Tables whose rows are inserted without their own key are matched on a foreign-key column
    ''' such as FK_Turma or FK_Aluno, which also carry seeded keys.
    ''' </summary>
    Private Const Limpa As String = " between 50000 and 59999"

    ''' <summary>
    ''' Host forms made by Mostra, kept so Dispose can close them after each test.
    ''' </summary>
    Private ReadOnly janelas As New List(Of Form)

    ''' <summary>
    ''' Clearing first removes rows left by a run that stopped before its Dispose, so each Seed
    ''' starts on an empty key range; xUnit builds a fresh instance per test and calls Dispose after
    ''' it, so every test sits between two cleanups.
    ''' </summary>
    Public Sub New()
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Detail windows are gathered from Application.OpenForms as well, in case a test failed
        ' before clicking their close label; ToList takes a snapshot because disposing a form
        ' changes OpenForms while it is being walked.
        For Each f In janelas.Concat(Application.OpenForms.OfType(Of ShowDetails)).ToList
            f.Dispose()
        Next
        ' Each database gets one batch of semicolon-joined deletes, each built as "delete from "
        ' plus a table-and-column entry plus Limpa, e.g. "delete from I_IdentAluno where
        ' PK_IdentAluno between 50000 and 59999".
        Db.Exec(BdItem.Identificacao, String.Join(";", {"I_IdentAluno where PK_IdentAluno", "M_MatriculaComportamentoAluno where PK_MatriculaComportamentoAluno",
            "D_PercursoEscolarAluno where PK_PercursoEscolarAluno", "D_RegistoDeEntradaConsulta where PK_RegistoDeEntradaConsulta", "DL54_Processo where Id",
            "DL54_ProcessoMedidas where IdProcesso", "DL54_Medida where Id", "AnoLectivo where PK_AnoLectivo", "OrganizacaoPeriodo where Id"}.Select(Function(t) "delete from " & t & Limpa)))
        ' Same pattern for the regular-school database; the list mirrors the tables Regular
        ' inserts into.
        Db.Exec(BdItem.EnsinoBasico, String.Join(";", {"M_Turma where PK_Turma", "M_Matricula where PK_Matricula", "M_OfertaTurno where PK_OfertaTurno",
            "M_OfertaCurricular where PK_OfertaCurricular", "C_MatrizCurricular where PK_MatrizCurricular", "C_Disciplina where PK_Disciplina",
            "M_LinhaMatricula where PK_LinhaMatricula", "M_LinhaMatriculaNotas where FK_LinhaMatricula", "M_MatriculaFalta where PK_MatriculaFalta",
            "M_AdicaoCurriculoAluno where FK_Matricula", "A_FichaApoio where PK_FichaApoio", "P_ProfessorAgenda where FK_Turma",
            "AvaliacaoNotas where Id", "Avaliacao where Id"}.Select(Function(t) "delete from " & t & Limpa)))
        ' And for the vocational database, mirroring the tables Profissional inserts into.
        Db.Exec(BdItem.Profissional, String.Join(";", {"M_Turma where PK_Turma", "M_Matricula where PK_Matricula", "C_Disciplina where PK_Disciplina",
            "C_MatrizCurricular where PK_MatrizCurricular", "C_DistribuicaoCurricular where PK_DistribuicaoCurricular", "M_OfertaCurricular where PK_OfertaCurricular",
            "M_OfertaTurno where PK_OfertaTurno", "M_LinhaMatricula where PK_LinhaMatricula", "M_LinhaMatriculaFalta where PK_LinhaMatriculaFalta",
            "M_TempoTipoFalta where FK_LinhaMatriculaFalta", "A_FichaAlunoApoio where FK_Aluno", "P_ProfessorAgenda where FK_Turma"}.Select(Function(t) "delete from " & t & Limpa)))
    End Sub

    ''' <summary>
    ''' Invariant culture keeps the date literals in the SQL as yyyy-MM-dd whatever the machine's
    ''' culture.
    ''' </summary>
    Private Shared Function Dia(d As Date) As String
        Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 6 October of the start year falls after P1DataInicio (15 September) and inside the 1st
    ''' semester row, so D1 lands in the 1st term and the 1st semester.
    ''' </summary>
    Private Shared Function D1(ano As Integer) As Date
        Return New Date(ano, 10, 6)
    End Function

    ''' <summary>
    ''' Equals P2DataInicio and the first day of the 2nd semester row, so D2 sits on the boundary
    ''' and must be counted in the 2nd term and 2nd semester, not the 1st.
    ''' </summary>
    Private Shared Function D2(ano As Integer) As Date
        Return New Date(ano + 1, 2, 7)
    End Function

    ''' <summary>
    ''' Writes the same fixture for the given year into all three databases, with keys and dates
    ''' resolved.
    ''' </summary>
    Private Shared Sub Seed(ano As Integer)
        Dim k = If(ano = Termos, 50000, 50500)
        Dim hoje = Date.Today
        ' The regex swaps each @@nn for the key base plus nn, e.g. @@07 becomes 50007 for 2051 and
        ' 50507 for 2083; year tokens follow, so {Y+1} becomes 2052 for 2051. T tokens are today
        ' minus 0 to 10 days and N is the current moment with time. "{T1}" cannot match inside
        ' "{T10}" because its closing brace must follow the 1. D3, 5 May of the next year, falls
        ' after P3DataInicio, so it is in the 3rd term and the 2nd semester.
        Dim fill = Function(s As String) Text.RegularExpressions.Regex.Replace(s, "@@(\d\d)", Function(m) (k + CInt(m.Groups(1).Value)).ToString()) _
            .Replace("{Y}", ano).Replace("{Y+1}", ano + 1).Replace("{Y-1}", ano - 1).Replace("{Y-3}", ano - 3).Replace("{Y-4}", ano - 4) _
            .Replace("{T0}", Dia(hoje)).Replace("{T1}", Dia(hoje.AddDays(-1))).Replace("{T2}", Dia(hoje.AddDays(-2))).Replace("{T3}", Dia(hoje.AddDays(-3))) _
            .Replace("{T10}", Dia(hoje.AddDays(-10))).Replace("{N}", Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)) _
            .Replace("{D1}", Dia(D1(ano))).Replace("{D2}", Dia(D2(ano))).Replace("{D3}", Dia(New Date(ano + 1, 5, 5)))
        Db.Exec(BdItem.Identificacao, fill(Ident))
        Db.Exec(BdItem.EnsinoBasico, fill(Regular))
        Db.Exec(BdItem.Profissional, fill(Profissional))
    End Sub

    ''' <summary>
    ''' The filter matches the seeded classes by school, year and name; passing designacao keeps the
    ''' school and year but picks another class of the same school, such as 'SO' or 'NP'.
    ''' </summary>
    Private Shared Function Gerar(ano As Integer, eProfissional As Boolean, Optional designacao As String = Nothing) As DataGeneratorDT
        Dim t = If(eProfissional, New DataGeneratorDT.Turma With {.idEscola = 2, .idAno = 14, .designacao = "PDT", .eProfissional = True},
                                  New DataGeneratorDT.Turma With {.idEscola = 1, .idAno = 11, .designacao = "DT"})
        If designacao IsNot Nothing Then t.designacao = designacao
        Return New DataGeneratorDT(ano, True, 0, t)
    End Function

    ''' <summary>"serie:key=value,...|serie:..." of a chart's data.</summary>
    Private Shared Function Flat(l As List(Of GraphCache.Info)) As String
        ' Series are joined with '|' and their values with ',', each value formatted "0.##" in
        ' invariant culture, so 100 prints as 100 and 33.333 as 33.33; keys keep the chart's own
        ' order, so the tests also check that order.
        Return String.Join("|", l.Select(Function(i) i.SerieName & ":" &
            String.Join(",", i.DicValues.Select(Function(kv) kv.Key & "=" & kv.Value.ToString("0.##", CultureInfo.InvariantCulture)))))
    End Function

    ''' <summary>
    ''' Pairs are sorted by the key's text so the result does not depend on insertion order; as
    ''' text, 724 sorts before 76 because '2' comes before '6', giving "724=1,76=1".
    ''' </summary>
    Private Shared Function Flat(Of K, V)(d As Dictionary(Of K, V)) As String
        Return String.Join(",", d.OrderBy(Function(kv) kv.Key.ToString()).Select(Function(kv) kv.Key.ToString() & "=" & kv.Value.ToString()))
    End Function

    ''' <summary>The weekday chart these absence dates give (Sunday left out).</summary>
    Private Shared Function Semana(ParamArray dias() As Date) As String
        ' The array is indexed by DayOfWeek, where Monday is 1 and Saturday 6; index 0 (Sunday)
        ' stays blank and the range skips it, so Sunday dates add to no entry. Entries use the
        ' same "name:name=n" shape Flat gives a chart whose series and key share a name, so the
        ' result compares directly with Flat of the weekday chart.
        Dim nomes = {"", "2ª", "3ª", "4ª", "5ª", "6ª", "Sab"}
        Return String.Join("|", Enumerable.Range(1, 6).Select(Function(i) nomes(i) & ":" & nomes(i) & "=" & dias.Count(Function(d) d.DayOfWeek = i)))
    End Function

    ''' <summary>
    ''' Each mini-table row becomes its DicValues2 values joined by commas, and rows are sorted as
    ''' text so the assertion does not depend on the row order.
    ''' </summary>
    Private Shared Function MiniDash(dto As DashBoardDT) As String
        Return String.Join("|", dto.dataSourceFaltasDisciplinares.Select(Function(i) String.Join(",", i.DicValues2.Values)).OrderBy(Function(s) s))
    End Function

    <Fact>
    Public Sub RegularClassFigures()
        Seed(Termos)

        ' Behaviour records in the last 7 days are Ana's @@01 (today) and @@04 (D1, after today);
        ' Bruno's is positive and Ana's @@03 comes from application 1. The two agenda entries at
        ' today 10:00 count once, and with the one three days ago make 2; the entry ten days back
        ' is outside. Accesses are Ana's now and Bruno's two days ago; Ana's ten days back is
        ' outside.
        Dim dto = Gerar(Termos, False).GetClassData()

        ' Enrolments in situations 1, 8 and 6 (6 whatever its date) count; the one in situation 2 does not.
        Assert.Equal({3, 1, 2, 3, 1, 2, 1, 1, 1, 1, 1},
                     {dto.nAlunos, dto.nRapazes, dto.nEstrangeiros, dto.nNEE, dto.numNEE_Redutor, dto.numNEE_NaoRedutor, dto.nCEI, dto.nASEA, dto.nASEB, dto.numASEOutros, dto.nPLNM})
        ' Of the three counted pupils, Bruno's 76 and Carla's 724 are listed, while Ana's 620 is
        ' not.
        Assert.Equal("724=1,76=1", Flat(dto.lEstrangeiros))
        Assert.Equal("A=1,B=1,C=1", Flat(dto.lASE))
        ' Ana took year 11 last year; Bruno took year 9 (5.º) twice in the school path.
        Assert.Equal({1, 2, 1}, {dto.nRepetentes, dto.nEmApoio, dto.nEnsinoArticulado})
        Assert.Equal("1=1", Flat(dto.lRepetentes))
        Assert.Equal("5.º=1", Flat(dto.lRepetentesAno))
        ' Support sheets: Ana has MAT and POR, Bruno MAT, Duarte MAT; Duarte's enrolment in
        ' situation 2 drops out, leaving MAT=2, POR=1 and two pupils in nEmApoio.
        Assert.Equal("MAT=2,POR=1", Flat(dto.lApoioDisciplina))
        ' Last 7 days: negative records of this application, FD, FI/FJ, distinct agenda entries, accesses.
        Assert.Equal({2, 4, 4, 2, 2}, {dto.nRegistosComportamento, dto.nFaltasDisciplinares, dto.nFaltasInjustificadas, dto.nMarcacoesAgenda, dto.nAcessosConsulta})
        ' DL54: active processes, each pupil under the highest category of its decided measures.
        Assert.Equal({2, 2, 1, 1}, {dto.numAlunosDL54, dto.RTP, dto.PEI, dto.PIT})
        ' Ana's process has both measures decided, so she sits under category 3; Bruno's has only
        ' measure @@01 (category 1) decided; Carla's process is inactive. This gives 1=1,3=1, and
        ' the two active processes give RTP 2, PEI 1 and PIT 1.
        Assert.Equal("1=1,3=1", Flat(dto.lDL54NivelMedida))
        ' Ana's 5 is her Mat 4 plus Port 1; Bruno's row has only Mat 1.
        Assert.Equal("'Ana','P01',5,'Mat(4); Port(1); ',true|'Bruno','P02',1,'Mat(1); ',false", MiniDash(dto))
        Assert.Equal("Masculino:Masculino=3|Feminino:Feminino=2", Flat(dto.dataSourceFaltasPorGenero))
        Assert.Equal("Mat:Mat=4|Port:Port=1", Flat(dto.dataSourceFaltasPorDisciplina))
        Dim hoje = Date.Today
        ' The expected chart is built from the weekdays of the five absence dates that reach it,
        ' so it holds whatever weekday the test runs on.
        Assert.Equal(Semana(hoje, hoje.AddDays(-2), hoje.AddDays(-10), D1(Termos), D2(Termos)), Flat(dto.dataSourceFaltasPorDiaDaSemana))
        ' Terms: grades of enrolments with no past situation date.
        Assert.Equal("1 P:Sucesso=100,Qualidade sucesso=50|2 P:Sucesso=0,Qualidade sucesso=0|3 P:Sucesso=50,Qualidade sucesso=50", Flat(dto.dataSourceSucessoEQualidadeMerged))
        Assert.Equal("1 P:FI=1,FJ=0|2 P:FI=0,FJ=1", Flat(dto.dataSourceAusencias))
        Assert.Equal("1:FM=1,FP=0,TPC=0|3:FM=0,FP=1,TPC=0", Flat(dto.dataSourceOutrasFaltas))
        Assert.Equal("1 P:Registos comportamento=1,Faltas disciplinares=0|2 P:Registos comportamento=0,Faltas disciplinares=1|3 P:Registos comportamento=0,Faltas disciplinares=0",
                     Flat(dto.dataSourceIndisciplinaMerged))
    End Sub

    <Fact>
    Public Sub VocationalClassFigures()
        Seed(Termos)

        Dim dto = Gerar(Termos, True).GetClassData()

        ' Lines in situation 1 only; Eva's two lines make one pupil.
        Assert.Equal({2, 1, 1, 1, 0, 1, 1, 1, 1, 0},
                     {dto.nAlunos, dto.nRapazes, dto.nEstrangeiros, dto.nNEE, dto.numNEE_Redutor, dto.numNEE_NaoRedutor, dto.nCEI, dto.nASEA, dto.nASEB, dto.numASEOutros})
        ' Only Filipe's 76 is listed.
        Assert.Equal("76=1", Flat(dto.lEstrangeiros))
        Assert.Equal({0, 1, 0, 0}, {dto.nRepetentes, dto.nEmApoio, dto.nEnsinoArticulado, dto.nPLNM})
        ' Support sheets: Eva has MAT and POR, Gil MAT; Gil's line is in situation 2, so MAT=1,
        ' POR=1 and one pupil in support.
        Assert.Equal("MAT=1,POR=1", Flat(dto.lApoioDisciplina))
        ' An absence with two time rows counts once; FI/FJ count whatever the enrolment's situation.
        Assert.Equal({1, 3, 4, 1, 1}, {dto.nRegistosComportamento, dto.nFaltasDisciplinares, dto.nFaltasInjustificadas, dto.nMarcacoesAgenda, dto.nAcessosConsulta})
        ' Filipe's active process, with its decided measure @@02 of category 3, gives one DL54
        ' pupil, PIT 1 and the 3=1 below; the single agenda entry and Eva's one access give the 1s
        ' above.
        Assert.Equal({1, 0, 0, 1}, {dto.numAlunosDL54, dto.RTP, dto.PEI, dto.PIT})
        Assert.Equal("3=1", Flat(dto.lDL54NivelMedida))
        Assert.Equal("'Eva','P11',5,'Matemática(4); Português(1); ',true", MiniDash(dto))
        Assert.Equal("Masculino:Masculino=3|Feminino:Feminino=1", Flat(dto.dataSourceFaltasPorGenero))
        Assert.Equal("Matemática:Matemática=4", Flat(dto.dataSourceFaltasPorDisciplina))
        Dim hoje = Date.Today
        Assert.Equal(Semana(hoje, hoje.AddDays(-10), D1(Termos), D2(Termos)), Flat(dto.dataSourceFaltasPorDiaDaSemana))
        ' No grades are seeded for the vocational class.
        Assert.Empty(dto.dataSourceSucessoEQualidadeMerged)
        Assert.Equal("1 P:FI=1,FJ=0|2 P:FI=0,FJ=1", Flat(dto.dataSourceAusencias))
        Assert.Equal("1:FM=1,FP=0,TPC=0", Flat(dto.dataSourceOutrasFaltas))
        Assert.Equal("1 P:Registos comportamento=0,Faltas disciplinares=0|2 P:Registos comportamento=1,Faltas disciplinares=1|3 P:Registos comportamento=0,Faltas disciplinares=0",
                     Flat(dto.dataSourceIndisciplinaMerged))

        ' Gil's line in situation 8 counts in the sex and subject donuts, as in the weekday one.
        Db.Exec(BdItem.Profissional, "update M_LinhaMatricula set FK_SituacaoMatricula = 8, DataSituacao = null where PK_LinhaMatricula = 50003")
        ' Key 50003 is Gil's line under the 2051 base; a new generator is built so the changed row
        ' is read. Gil's single absence, dated today, adds one to Masculino and one to Matemática.
        dto = Gerar(Termos, True).GetClassData()
        Assert.Equal("Masculino:Masculino=4|Feminino:Feminino=1", Flat(dto.dataSourceFaltasPorGenero))
        Assert.Equal("Matemática:Matemática=5", Flat(dto.dataSourceFaltasPorDisciplina))
    End Sub

    <Fact>
    Public Sub SemesterModeChartsFollowThePeriods()
        ' Same fixture under keys from 50500, with periods taken from OrganizacaoPeriodo: D1 falls
        ' in the 1st semester, D2 and D3 in the 2nd, and the 1-5 November row is flagged
        ' intercalary at level 2.
        Seed(Semestres)

        ' The intercalary period is left out; each semester is one series.
        Dim reg = Gerar(Semestres, False).GetClassData()
        ' The headline counts equal the term-mode ones, so only the period charts depend on the
        ' mode.
        Assert.Equal({3, 4}, {reg.nAlunos, reg.nFaltasDisciplinares})
        Assert.Equal("1.º S:Sucesso=50,Qualidade sucesso=50|2.º S:Sucesso=100,Qualidade sucesso=50", Flat(reg.dataSourceSucessoEQualidadeMerged))
        Assert.Equal("1.º S:FI=1,FJ=0|2.º S:FI=0,FJ=1", Flat(reg.dataSourceAusencias))
        Assert.Equal("1.º S:FM=1,FP=0,TPC=0|2.º S:FM=0,FP=1,TPC=0", Flat(reg.dataSourceOutrasFaltas))
        Assert.Equal("1.º S:Registos comportamento=1,Faltas disciplinares=0|2.º S:Registos comportamento=0,Faltas disciplinares=1", Flat(reg.dataSourceIndisciplinaMerged))

        Dim voc = Gerar(Semestres, True).GetClassData()
        ' Again equal to the term-mode counts for the vocational class.
        Assert.Equal({2, 3}, {voc.nAlunos, voc.nFaltasDisciplinares})
        Assert.Empty(voc.dataSourceSucessoEQualidadeMerged)
        Assert.Equal("1.º S:FI=1,FJ=0|2.º S:FI=0,FJ=1", Flat(voc.dataSourceAusencias))
        Assert.Equal("1.º S:FM=1,FP=0,TPC=0", Flat(voc.dataSourceOutrasFaltas))
        Assert.Equal("1.º S:Registos comportamento=0,Faltas disciplinares=0|2.º S:Registos comportamento=1,Faltas disciplinares=1", Flat(voc.dataSourceIndisciplinaMerged))
    End Sub

    ''' <summary>
    ''' Find searches all descendants; First throws when no control has the name and DirectCast
    ''' throws on a wrong type, so a renamed or retyped control fails the test at once.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(parent As Control, name As String) As T
        Return DirectCast(parent.Controls.Find(name, True).First(), T)
    End Function

    ''' <summary>Shows the view as JShowDash does: populated, then hosted in the dialog.</summary>
    Private Function Mostra(gen As DataGeneratorDT) As DashBoardDiretorTurma
        ' The host is registered in janelas before Show so Dispose closes it even when a later
        ' assertion fails.
        Dim view As New DashBoardDiretorTurma
        view.Populate(gen)
        Dim host As New Form With {.Width = 1100, .Height = 600}
        host.Controls.Add(view)
        janelas.Add(host)
        host.Show()
        Return view
    End Function

    ''' <summary>The session entry behind a chart box, checked against its page, data and size.</summary>
    Private Shared Function Grafico(box As Gizmox.WebGUI.Forms.Hosts.AspPageBox, pagina As String) As GraphCache
        ' The graph id is the text after the last '=' of the path, e.g. a path ending
        ' "?ID_Graf=abc" gives the key "abc" in SessionH.GrafSession; the cached graph must carry
        ' the box's own width and height.
        Assert.StartsWith("WebComponent/Graph/" & pagina & ".aspx?ID_Graf=", box.Path)
        Dim g = SessionH.GrafSession(box.Path.Split("="c).Last())
        Assert.Equal({box.Width, box.Height}, {g.GWidth, g.GHeight})
        Return g
    End Function

    <Fact>
    Public Sub ViewShowsTheClassAndOpensEveryDetail()
        Seed(Termos)
        Dim gen = Gerar(Termos, False)
        ' dto is taken before the view is built so the later Assert.Same checks can prove the view
        ' shows these very lists.
        Dim dto = gen.GetClassData()

        Dim view = Mostra(gen)

        Dim labels = {"lblNAlunos", "lblNRapazes", "lblNRepetentes", "lblNEmApoio", "lblNEnsArticulado", "lblNEstrangeiro", "lblNPLNM", "lblNNEE", "lblNCEI", "lblNASEA", "lblDL54",
                      "lblNRegistosComportamento", "lblNFaltasDisciplinares", "lblNFaltasInjustificadas", "lblNMarcacoes", "lblNAcessos"}
        ' Labels mostly repeat the dto counts, but lblNASEA reads 3 while nASEA is 1; 3 equals
        ' nASEA + nASEB + numASEOutros (1 + 1 + 1).
        Assert.Equal("3,1,1,2,1,2,1,3,1,3,2,2,4,4,2,2", String.Join(",", labels.Select(Function(n) Ctl(Of Control)(view, n).Text)))
        Dim markers = {"pnlDetalheEstrangeiros", "pnlDetalheEmApoio", "pnlDetalheASE", "pnlDetalheNEE", "pnlDetalheDL54", "pnlDetalheRep"}
        ' This class has data for every detail, so each marker is expected visible.
        Assert.All(markers, Sub(n) Assert.True(Ctl(Of Control)(view, n).Visible, n))

        Assert.True(Ctl(Of Control)(view, "aspFaltasDisciplinares").Visible)
        ' Assert.Same compares references, so it holds only if the view passes the generator's own
        ' list rather than a rebuilt copy.
        Assert.Same(dto.dataSourceFaltasDisciplinares, Grafico(Ctl(Of Gizmox.WebGUI.Forms.Hosts.AspPageBox)(view, "aspFaltasDisciplinares"), "MiniDashGraphBlack").DataSource)
        ' Each tuple is the box name, graph page, expected title and the dto list the graph must
        ' hold.
        For Each c In {Tuple.Create("aspGenero", "DonutGraphDTBlack", "Por género", dto.dataSourceFaltasPorGenero),
                       Tuple.Create("aspDisciplina", "DonutGraphDTBlack", "Por disciplina", dto.dataSourceFaltasPorDisciplina),
                       Tuple.Create("aspSemana", "DonutGraphDTBlack", "Por dia da semana", dto.dataSourceFaltasPorDiaDaSemana),
                       Tuple.Create("aspSucessoQSucesso", "MultipleBarGraphDTBlack", "Sucesso & qualidade sucesso (%)", dto.dataSourceSucessoEQualidadeMerged),
                       Tuple.Create("aspIndisciplina", "MultipleBarGraphDTBlack", "Indisciplina", dto.dataSourceIndisciplinaMerged),
                       Tuple.Create("aspAusencias", "SingleBarGraphDTBlack", "Absentismo (ausências)", dto.dataSourceAusencias),
                       Tuple.Create("aspOutrasFaltas", "SingleBarGraphDTBlack", "Outras faltas (FM, FP, TPC)", dto.dataSourceOutrasFaltas)}
            Dim g = Grafico(Ctl(Of Gizmox.WebGUI.Forms.Hosts.AspPageBox)(view, c.Item1), c.Item2)
            Assert.Equal(c.Item3, g.Titutlo)
            Assert.Same(c.Item4, g.DataSource)
        Next

        ' Each marker puts its own panel, and only it, in pnlDetailsCaract; PAGroups grows by the
        ' open panel's height once.
        Dim caract = Ctl(Of Control)(view, "pnlDetailsCaract")
        Dim groups = Ctl(Of Control)(view, "PAGroups")
        ' Read once before any click, so every open is measured against the untouched height;
        ' Single in abre fails if an earlier panel stayed inside pnlDetailsCaract.
        Dim altura = groups.Height
        Dim abre = Function(marker As String, altura2 As Integer) As Control
                       Ui.Click(Ctl(Of Control)(view, marker))
                       Assert.True(caract.Visible)
                       Assert.Equal({altura2, altura + altura2}, {caract.Height, groups.Height})
                       Return caract.Controls.Cast(Of Control).Single()
                   End Function

        Dim est = Assert.IsType(Of EstrangeirosDT)(abre("pnlDetalheEstrangeiros", 260))
        Assert.Equal("Número de nacionalidades: 2", Ctl(Of Control)(est, "lblNumNacionalides").Text)
        Assert.Equal("Brasileira=1,Espanhola=1", Flat(Grafico(Ctl(Of Gizmox.WebGUI.Forms.Hosts.AspPageBox)(est, "AspPageBox1"), "TreeGraphBlack").DataSource.Single().DicValues))
        ' The list rows are sorted before comparison, so their display order is not checked.
        Assert.Equal({"Brasileira 1", "Espanhola 1"}, Ctl(Of Control)(est, "pnlListaNacionalidades").Controls.Cast(Of Control).
                         Select(Function(l) Ctl(Of Control)(l, "lblDesc").Text & " " & Ctl(Of Control)(l, "lblVal").Text).OrderBy(Function(s) s))

        Dim apoio = Assert.IsType(Of EmApoioDT)(abre("pnlDetalheEmApoio", 260))
        Assert.Equal("MAT:Em apoio=2|POR:Em apoio=1", Flat(Grafico(Ctl(Of Gizmox.WebGUI.Forms.Hosts.AspPageBox)(apoio, "AspPageBox2"), "SingleBarGraphDTBlack").DataSource))

        Dim ase = Assert.IsType(Of ASEDT)(abre("pnlDetalheASE", 90))
        ' The boxes are compared in their Controls order, A, B, C, unlike the sorted nationality
        ' list.
        Assert.Equal("A 1|B 1|C 1", String.Join("|", Ctl(Of Control)(ase, "flow").Controls.Cast(Of Control).Select(Function(b) Ctl(Of Control)(b, "lblLegenda").Text & " " & Ctl(Of Control)(b, "lblValor").Text)))

        Dim nee = Assert.IsType(Of NEEDT)(abre("pnlDetalheNEE", 90))
        ' lblNRedutor shows numNEE_NaoRedutor (2) and lblRedutor shows numNEE_Redutor (1).
        Assert.Equal({"2", "1"}, {Ctl(Of Control)(nee, "lblNRedutor").Text, Ctl(Of Control)(nee, "lblRedutor").Text})

        Dim rep = Assert.IsType(Of RepetentesDT)(abre("pnlDetalheRep", 260))
        ' A second open shows the same boxes, not twice as many.
        rep = Assert.IsType(Of RepetentesDT)(abre("pnlDetalheRep", 260))
        ' The single box "1 x 1" matches lRepetentes "1=1".
        Assert.Equal("1 x 1", String.Join("|", Ctl(Of Control)(rep, "flowBox").Controls.Cast(Of Control).Select(Function(b) Ctl(Of Control)(b, "lblLegenda").Text & " " & Ctl(Of Control)(b, "lblValor").Text)))
        Assert.Equal("5.º:5.º=1", Flat(Grafico(Ctl(Of Gizmox.WebGUI.Forms.Hosts.AspPageBox)(rep, "AspPageBox1"), "DonutGraphDTBlack").DataSource))

        Dim dl54 = Assert.IsType(Of DL54DT)(abre("pnlDetalheDL54", 260))
        ' The three box values equal RTP 2, PEI 1 and PIT 1 from the dto.
        Assert.Equal({"2", "1", "1"}, {"pnlRPT", "pnlPEI", "pnlPIT"}.Select(Function(p) Ctl(Of Control)(Ctl(Of Control)(dl54, p), "lblValor").Text))
        ' The slices sum to 2, one per pupil in numAlunosDL54, with the middle slice at 0.
        Assert.Equal("Universais:Universais=1|Seletivas:Seletivas=0|Adicionais:Adicionais=1", Flat(Grafico(Ctl(Of Gizmox.WebGUI.Forms.Hosts.AspPageBox)(dl54, "AspPageBox1"), "DonutGraphDTBlack").DataSource))

        ' The table icon opens the detail window, which stays until its "X".
        Ui.Click(Ctl(Of Control)(dl54, "pnlDetalhe1"))
        ' Single fails if the click opened no window or more than one.
        Dim sh = Application.OpenForms.OfType(Of ShowDetails).Single()
        Assert.Equal({"Universais 1", "Seletivas 0", "Adicionais 1"}, Ctl(Of Control)(sh, "pnlLinhas").Controls.Cast(Of Control).Reverse().
                         Select(Function(l) Ctl(Of Control)(l, "lblDesc").Text & " " & Ctl(Of Control)(l, "lblVal").Text))
        ' DoEvents lets pending messages run first, so a window that closed itself on the next
        ' pass of the message loop would fail the check.
        Application.DoEvents()
        Assert.True(sh.Visible AndAlso Not sh.IsDisposed)
        Ui.Click(Ctl(Of Control)(sh, "lblClose"))
        ' Clicking lblClose disposes the window, not just hides it.
        Assert.True(sh.IsDisposed)
    End Sub

    <Fact>
    Public Sub ViewOfAClassWithNothingToDetailHidesMarkersAndMiniTable()
        Seed(Termos)
        ' 'SO' holds only Hugo's enrolment, which has no NEE, CEI, ASE, support sheet, DL54
        ' process or absence line, so every marker and the mini table are expected hidden.
        Dim view = Mostra(Gerar(Termos, False, "SO"))

        Assert.All({"pnlDetalheEstrangeiros", "pnlDetalheEmApoio", "pnlDetalheASE", "pnlDetalheNEE", "pnlDetalheDL54", "pnlDetalheRep", "aspFaltasDisciplinares"},
                   Sub(n) Assert.False(Ctl(Of Control)(view, n).Visible, n))
        Assert.Equal(1430 - 350, Ctl(Of Control)(view, "PAGroups").Height)
        Assert.Equal("1", Ctl(Of Control)(view, "lblNAlunos").Text)
        ' A class with no pupils yet opens with zeros.
        Assert.Equal("0", Ctl(Of Control)(Mostra(Gerar(Termos, False, "NP")), "lblNAlunos").Text)
    End Sub

End Class
