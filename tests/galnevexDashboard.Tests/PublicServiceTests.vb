Imports System.Reflection
Imports InovarDal.Dashboard
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports Xunit

''' <summary>
''' Issue 9: model persistence, the public service functions, the missing-summaries count and the
''' generators' constructors. Years 2071 and 2072 (term mode), keys 71000-79999; the lessons lie in
''' a past week of 1971, since lessons after today are never counted.
''' </summary>
Public Class PublicServiceTests
    Implements IDisposable

    ''' <summary>
    ''' Name of a throwaway database that the first-use test creates and drops; Cleanup does not
    ''' touch it.
    ''' </summary>
    Private Const Scratch As String = "galnevex_issue9"

    Public Sub New()
        ' Also run in Dispose, so each test starts and ends without rows in keys 71000-79999 and
        ' without models for 2071, 2072 or the Issue9# prefix.
        Cleanup()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup()
    End Sub

    Private Shared Sub Cleanup()
        ' The trailing semicolon lets each delete be appended straight after the previous one,
        ' making one batch per database.
        Dim range = " between 71000 and 79999;"
        ' The pattern '%#2071' catches every model key ending in #2071 whatever its prefix, such
        ' as SumariosEmFalta#2071.
        Db.Exec(BdItem.Identificacao, "delete from _NewModelPersistence where Pk_NewModelPersistence like '%#2071' or Pk_NewModelPersistence like '%#2072' or Pk_NewModelPersistence like 'Issue9#%';" &
                "delete from Horario where PK_Horario" & range & "delete from P_ProfessorFalta where PK_ProfessorFalta" & range)
        ' Same range on the EnsinoBasico tables. P_ProfessorPresenteSumario is cleared by its
        ' summary key, the column the tests fill with in-range keys.
        Db.Exec(BdItem.EnsinoBasico, "delete from C_Curso where PK_Curso" & range & "delete from C_MatrizCurricular where PK_MatrizCurricular" & range &
                "delete from M_OfertaCurricular where PK_OfertaCurricular" & range & "delete from M_Turma where PK_Turma" & range &
                "delete from M_Matricula where PK_Matricula" & range & "delete from M_OfertaTurno where PK_OfertaTurno" & range &
                "delete from P_ProfessorSumario where PK_ProfessorSumario" & range & "delete from P_ProfessorPresenteSumario where Fk_ProfessorSumario" & range)
        ' Same range on the Profissional tables. M_ProfessorTurno is cleared by its shift key, the
        ' in-range key it is given here.
        Db.Exec(BdItem.Profissional, "delete from C_Curso where PK_Curso" & range & "delete from C_MatrizCurricular where PK_MatrizCurricular" & range &
                "delete from C_DistribuicaoCurricular where PK_DistribuicaoCurricular" & range & "delete from M_OfertaCurricular where PK_OfertaCurricular" & range &
                "delete from M_Turma where PK_Turma" & range & "delete from M_Matricula where PK_Matricula" & range &
                "delete from M_OfertaTurno where PK_OfertaTurno" & range & "delete from M_LinhaMatricula where PK_LinhaMatricula" & range &
                "delete from M_ProfessorTurno where FK_OfertaTurno" & range & "delete from HorarioDatas where Pk_HorarioDatas" & range &
                "delete from P_ProfessorSumario where PK_ProfessorSumario" & range)
    End Sub

    Private Shared Function Sumario(idProfessor As Integer, num As Integer) As SumariosEmFalta
        ' Builds one teacher's missing-summaries entry for the serialised lists below.
        Return New SumariosEmFalta With {.idProfessor = idProfessor, .numSumariosEmFalta = num}
    End Function

    <Fact>
    Public Sub ModelsAreSavedAsJsonAndReadOnlyWhenModifiedStrictlyLater()
        ' The Issue9# prefix lets Cleanup remove this row.
        Dim key = "Issue9#prefs"
        NewModelPersistence.SerializeModel(New Dictionary(Of String, Boolean) From {{"ESA - 7.º A", True}}, key)
        NewModelPersistence.SerializeModel(New Dictionary(Of String, Boolean) From {{"ESA - 7.º d'A", False}}, key)

        ' The second save updates the row; the text comes back as it was given.
        Dim lido = NewModelPersistence.DeSerializeModel(Of Dictionary(Of String, Boolean))(key)
        ' Only the second dictionary's key is present, so a second save replaces the model instead
        ' of merging into it.
        Assert.Equal({"ESA - 7.º d'A"}, lido.Keys)
        Assert.False(lido("ESA - 7.º d'A"))
        ' A key that was never saved reads back as Nothing.
        Assert.Null(NewModelPersistence.DeSerializeModel(Of Dictionary(Of String, Boolean))("Issue9#none"))

        ' Fixes ModifiedOn so the reads below can compare against a known instant.
        Db.Exec(BdItem.Identificacao, "update _NewModelPersistence set ModifiedOn = '2071-03-01 10:00:00' where Pk_NewModelPersistence = 'Issue9#prefs'")
        ' The model is returned only when ModifiedOn is strictly after the given date. A date
        ' equal to it (10:00:00) gives Nothing; one second earlier (09:59:59) gives the model.
        Assert.Null(NewModelPersistence.DeSerializeModel(Of Dictionary(Of String, Boolean))(key, New Date(2071, 3, 1, 10, 0, 0)))
        Assert.NotNull(NewModelPersistence.DeSerializeModel(Of Dictionary(Of String, Boolean))(key, New Date(2071, 3, 1, 9, 59, 59)))
    End Sub

    ''' <summary>
    ''' The store is created and filled from the old table on a process's first use. So that the
    ''' store can start missing and the copy run without touching the rows other tests keep in the
    ''' shared dInovarIdent, this test points the shared-data handle at a private database of its
    ''' own and clears the once-per-process flag, restoring both at the end.
    ''' </summary>
    <Fact>
    Public Sub FirstUseCreatesTheStoreAndCopiesTheOldRowsOnlyWhileItIsEmpty()
        ' The scratch database holds only the old table, under the old name as spelled here, so
        ' the new store is missing when first used.
        Db.Exec(BdItem.Identificacao, "drop database if exists " & Scratch & "; create database " & Scratch & ";" &
                "create table " & Scratch & "._ModelPressistence (Pk_ModelPressistence varchar(100) primary key, Model longtext)")
        ' More than 64 KB of JSON: 3000 teachers with one missing summary each.
        Dim json = "[" & String.Join(",", Enumerable.Repeat("{""idProfessor"":71001,""numSumariosEmFalta"":1}", 3000)) & "]"
        ' Each entry is 44 characters, so the array runs to 132,000 + 2,999 commas + 2 brackets =
        ' 135,001 characters. It is passed as a parameter under the 2071 summaries key.
        SQL.X(BdItem.Identificacao, "insert into " & Scratch & "._ModelPressistence values (@k, @m)",
              SQL.Parameter("k", SumariosEmFalta.GenerateSumarioEmFaltaKey(2071)), SQL.Parameter("m", json))

        ' Kept so the shared handle can be restored in the Finally block.
        Dim identCs = SQL.GetConnectionString(BdItem.Identificacao)
        ' The private static flag that makes store creation run once per process. It is read by
        ' reflection so it can be reset and later put back.
        Dim created = GetType(NewModelPersistence).GetField("DataStoreCreated", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim wasCreated = created.GetValue(Nothing)
        Try
            ' From here every Identificacao query, including the service's, goes to the scratch
            ' database.
            SQL.SetConnectionString(BdItem.Identificacao, identCs.Replace("Database=dInovarIdent", "Database=" & Scratch))
            created.SetValue(Nothing, False)
            ' 3000 entries of 1 each sum to 3000. That holds only if the whole 135,001-character
            ' model was copied and read back intact.
            Assert.Equal(3000, DashDirecaoPublicService.GetSumariosEmFalta(2071))

            ' A new process finds the store filled: rows added to the old table since are not copied.
            SQL.X(BdItem.Identificacao, "insert into _ModelPressistence values ('CumprimentoDePrevistas#2071', '{""percentagemRedLine"":50}')", SQL.EmptyParam)
            ' Clearing the flag again acts as a second process start. The store now exists and is
            ' not empty, so the CumprimentoDePrevistas row just added to the old table is not
            ' copied and reads as Nothing.
            created.SetValue(Nothing, False)
            Assert.Null(DashDirecaoPublicService.GetCumprimentoAulas(2071))
        Finally
            ' Restored in Finally so that a failing assertion cannot leave the shared handle, the
            ' flag or the scratch database behind for other tests.
            SQL.SetConnectionString(BdItem.Identificacao, identCs)
            created.SetValue(Nothing, wasCreated)
            Db.Exec(BdItem.Identificacao, "drop database if exists " & Scratch)
        End Try
    End Sub

    <Fact>
    Public Sub ServiceGivesThePersistedFigures()
        ' With nothing saved for 2072, the count is 0 and the compliance model is Nothing.
        Assert.Equal(0, DashDirecaoPublicService.GetSumariosEmFalta(2072))
        Assert.Null(DashDirecaoPublicService.GetCumprimentoAulas(2072))

        ' The assertion below expects 2 + 0 + 5 = 7, the sum of numSumariosEmFalta over the saved
        ' list.
        NewModelPersistence.SerializeModel(New List(Of SumariosEmFalta) From {Sumario(71001, 2), Sumario(71002, 0), Sumario(71003, 5)}, SumariosEmFalta.GenerateSumarioEmFaltaKey(2071))
        ' An empty list saved for 2072 also gives 0, just as the absent one did.
        NewModelPersistence.SerializeModel(New List(Of SumariosEmFalta), SumariosEmFalta.GenerateSumarioEmFaltaKey(2072))
        NewModelPersistence.SerializeModel(New CumprimentoDePrevistas With {.dataSource = New Dictionary(Of String, Double) From {{"1 P", 80.5}}, .percentagemRedLine = 72.5, .data = New Date(2071, 3, 1)},
                                           CumprimentoDePrevistas.GenerateCumprimentosDePrevistasKey(2071))

        Assert.Equal(7, DashDirecaoPublicService.GetSumariosEmFalta(2071))
        Assert.Equal(0, DashDirecaoPublicService.GetSumariosEmFalta(2072))
        ' Each saved field comes back unchanged: the dictionary value, the red-line percentage and
        ' the date.
        Dim cumprimento = DashDirecaoPublicService.GetCumprimentoAulas(2071)
        Assert.Equal(80.5, cumprimento.dataSource("1 P"))
        Assert.Equal(72.5, cumprimento.percentagemRedLine)
        Assert.Equal(New Date(2071, 3, 1), cumprimento.data)
    End Sub

    <Fact>
    Public Sub NumCurriculosCountsDistinctCoursesWithActiveStudents()
        ' Regular: class 71001 offers courses 71001 and 71002 to two active students; class 71002
        ' offers course 71003 to a student who left.
        Db.Exec(BdItem.EnsinoBasico, "insert into C_Curso values (71001, 4), (71002, 4), (71003, 5);" &
                "insert into C_MatrizCurricular (PK_MatrizCurricular, FK_Curso) values (71001, 71001), (71002, 71002), (71003, 71003);" &
                "insert into M_Turma (PK_Turma, FK_Escola, FK_Ano, Designacao, AnoLectivo) values (71001, 1, 11, 'A', 2071), (71002, 1, 11, 'B', 2071);" &
                "insert into M_OfertaCurricular values (71001, 71001, 71001), (71002, 71001, 71002), (71003, 71002, 71003);" &
                "insert into M_Matricula (PK_Matricula, FK_Turma, FK_Aluno, Fk_SituacaoDaMatricula) values (71001, 71001, 71001, 1), (71002, 71001, 71002, 8), (71003, 71002, 71003, 2)")
        ' Vocational: course 71011 active, 71012 left in 2000, 71013 leaves in 2999 (after now).
        Db.Exec(BdItem.Profissional, "insert into C_Curso values (71011, 28), (71012, 28), (71013, 28);" &
                "insert into C_MatrizCurricular (PK_MatrizCurricular, FK_Curso) values (71011, 71011), (71012, 71012), (71013, 71013);" &
                "insert into C_DistribuicaoCurricular values (71011, 71011), (71012, 71012), (71013, 71013);" &
                "insert into M_Turma (PK_Turma, FK_EscolaAgrupamento, FK_Ano, Designacao, AnoLectivo) values (71011, 1, 14, 'TP', 2071);" &
                "insert into M_OfertaCurricular (PK_OfertaCurricular, FK_Turma, FK_DistribuicaoCurricular) values (71011, 71011, 71011), (71012, 71011, 71012), (71013, 71011, 71013);" &
                "insert into M_OfertaTurno values (71011, 71011, 1), (71012, 71012, 1), (71013, 71013, 1);" &
                "insert into M_Matricula (PK_Matricula, FK_Aluno) values (71011, 71011);" &
                "insert into M_LinhaMatricula values (71011, 71011, 71011, 1, null), (71012, 71011, 71012, 2, '2000-01-01'), (71013, 71011, 71013, 2, '2999-01-01')")

        ' Regular schools give 2. Only class 71001's students, with situations 1 and 8, count,
        ' giving courses 71001 and 71002. Course 71003's only student has situation 2 and is left
        ' out. With True, vocational courses 71011 (no end date) and 71013 (ending in 2999, after
        ' now) add 2 to make 4, while 71012, which ended in 2000, does not count.
        Assert.Equal(2, DashDirecaoPublicService.GetNumCurriculos(2071, False))
        ' The vocational courses are added to the regular ones.
        Assert.Equal(4, DashDirecaoPublicService.GetNumCurriculos(2071, True))
    End Sub

    <Fact>
    Public Sub GeneratorsBuiltForAYearCarryThePersistedFigures()
        ' Teachers 71001 and 71003 miss 2 and 5 summaries, so the Direção total below is 7.
        NewModelPersistence.SerializeModel(New List(Of SumariosEmFalta) From {Sumario(71001, 2), Sumario(71003, 5)}, SumariosEmFalta.GenerateSumarioEmFaltaKey(2071))
        NewModelPersistence.SerializeModel(New CumprimentoDePrevistas With {.dataSource = New Dictionary(Of String, Double) From {{"1 P", 80}}, .percentagemRedLine = 73.5, .data = New Date(2071, 3, 1)},
                                           CumprimentoDePrevistas.GenerateCumprimentosDePrevistasKey(2071))
        ' The date shown with the summary counts is the row's ModifiedOn, set here to 2 March
        ' 10:00 so it can be asserted.
        Db.Exec(BdItem.Identificacao, "update _NewModelPersistence set ModifiedOn = '2071-03-02 10:00:00' where Pk_NewModelPersistence = 'SumariosEmFalta#2071'")

        ' The saved red line of 73.5 is expected back as 74 on the gauge.
        Dim direcao = New DataGeneratorDirecao(2071, False, True, "", New Date(2071, 10, 1)).data
        Assert.Equal(7, direcao.numSumariosEmFalta)
        Assert.Equal(New Date(2071, 3, 2, 10, 0, 0), direcao.dataSumariosEmFalta)
        Assert.Equal(74, direcao.dataSourceCumprimentoDeAulas.Single().RedLine)

        ' Teacher 71003 gets only its own entry, 5, with the same row date.
        Dim docente = New DataGeneratorDocente(2071, True, 71003, "").GetData()
        Assert.Equal(5, docente.nSumariosEmFalta)
        Assert.Equal(New Date(2071, 3, 2, 10, 0, 0), docente.dataSumariosEmFalta)
    End Sub

    <Fact>
    Public Sub EventosEmFaltaCountsLessonsWithNoSummaryAndNoTeacherAbsence()
        ' Teacher 71001, class 72001, subject 72001, shift 1, 08:00-09:00 in the week of 1 March
        ' 1971: Monday summarised, Tuesday not, Wednesday the teacher was absent, Thursday summarised
        ' with only teacher 71002 present.
        Db.Exec(BdItem.Identificacao, "insert into Horario (PK_Horario, Dia, HoraInicio, HoraTermo, Fk_Turma, Fk_Disciplina, Fk_Professor, NumeroTurno) values" &
                " (71001, '1971-03-01', '08:00', '09:00', 72001, 72001, 71001, 1), (71002, '1971-03-02', '08:00', '09:00', 72001, 72001, 71001, 1)," &
                " (71003, '1971-03-03', '08:00', '09:00', 72001, 72001, 71001, 1), (71004, '1971-03-04', '08:00', '09:00', 72001, 72001, 71001, 1);" &
                "insert into P_ProfessorFalta (PK_ProfessorFalta, Dia, HoraInicio, HoraTermo, FK_Professor, EFalta, Fk_Turma, Fk_Disciplina, NumeroTurno) values" &
                " (71003, '1971-03-03', '08:00', '09:00', 71001, 1, 72001, 72001, 1)")
        Db.Exec(BdItem.EnsinoBasico, "insert into C_MatrizCurricular (PK_MatrizCurricular, FK_Disciplina) values (72001, 72001);" &
                "insert into M_OfertaCurricular values (72001, 72001, 72001);" &
                "insert into M_OfertaTurno values (72001, 72001, 1);" &
                "insert into P_ProfessorSumario values (72001, 72001, 72001, '1971-03-01', '08:00', '09:00', 72001), (72004, 72001, 72001, '1971-03-04', '08:00', '09:00', 72001);" &
                "insert into P_ProfessorPresenteSumario values (72001, 71001), (72004, 71002)")

        Dim gen As New DataGeneratorDirecao(2071, False, False, "")
        ' Only the increase from this call is checked, whatever count the constructor already left
        ' in numSumariosEmFalta.
        Dim before = gen.data.numSumariosEmFalta
        gen.GetEventosEmFalta(New Date(1971, 3, 1), New Date(1971, 3, 5), 2071)
        ' Of the four lessons, Monday's summary has teacher 71001 present, Tuesday has no summary,
        ' Wednesday is covered by the absence, and Thursday's summary lists only 71002. Tuesday
        ' and Thursday make the 2.
        Assert.Equal(before + 2, gen.data.numSumariosEmFalta)
    End Sub

    <Fact>
    Public Sub EventosEmFaltaProfissionalCountsLessonsWithoutTheTeachersSummary()
        ' Shift 73001 of class 73001, teacher 71001, 08:00-09:00 in the week of 8 March 1971:
        ' Monday summarised by the teacher, Tuesday not, Wednesday summarised by teacher 71002.
        Db.Exec(BdItem.Profissional, "insert into C_MatrizCurricular (PK_MatrizCurricular, FK_Disciplina) values (73001, 73001);" &
                "insert into C_DistribuicaoCurricular values (73001, 73001);" &
                "insert into M_OfertaCurricular (PK_OfertaCurricular, FK_Turma, FK_DistribuicaoCurricular) values (73001, 73001, 73001);" &
                "insert into M_OfertaTurno values (73001, 73001, 1);" &
                "insert into M_ProfessorTurno values (73001, 71001);" &
                "insert into HorarioDatas values (73001, '1971-03-08', '08:00', '09:00', 73001), (73002, '1971-03-09', '08:00', '09:00', 73001), (73003, '1971-03-10', '08:00', '09:00', 73001);" &
                "insert into P_ProfessorSumario values (73001, 73001, 73001, '1971-03-08', '08:00', '09:00', 71001, 73001), (73003, 73001, 73001, '1971-03-10', '08:00', '09:00', 71002, 73001)")

        Dim gen As New DataGeneratorDirecao(2071, False, True, "")
        Dim before = gen.data.numSumariosEmFalta
        gen.GetEventosEmFaltaProfissional(New Date(1971, 3, 8), New Date(1971, 3, 12), 2071)
        ' Monday is summarised by 71001 and Tuesday has no summary. Wednesday's summary is by
        ' 71002, not the shift's teacher 71001. That gives two lessons without that teacher's
        ' summary.
        Assert.Equal(before + 2, gen.data.numSumariosEmFalta)
    End Sub

End Class
