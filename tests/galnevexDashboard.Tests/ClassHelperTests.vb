Imports InovarMais.Core.Shared
Imports Xunit

Public Class ClassHelperTests
    Implements IDisposable

    ''' <summary>
    ''' Every class row these tests insert uses school year 2090, so this one statement clears them
    ''' from both databases, whatever an earlier run left behind.
    ''' </summary>
    Private Const Cleanup As String = "delete from M_Turma where AnoLectivo = 2090"

    ''' <summary>
    ''' Cleaning before the test as well as after it stops rows from an interrupted run from adding
    ''' classes to the counts asserted below.
    ''' </summary>
    Public Sub New()
        Db.Exec(BdItem.EnsinoBasico, Cleanup)
        Db.Exec(BdItem.Profissional, Cleanup)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Db.Exec(BdItem.EnsinoBasico, Cleanup)
        Db.Exec(BdItem.Profissional, Cleanup)
    End Sub

    <Fact>
    Public Sub DirectedClassesComeRegularFirstThenVocational()
        ' Of these rows only class A is expected back. Class B has another director, and class C
        ' has school 0, so the count of two below leaves both out.
        Db.Exec(BdItem.EnsinoBasico, "insert into M_Turma (PK_Turma, FK_Escola, FK_Ano, Designacao, AnoLectivo, FK_ProfessorDirectorTurma) values (90001, 1, 7, 'A', 2090, 501), (90002, 1, 7, 'B', 2090, 502), (90003, 0, 7, 'C', 2090, 501)")
        ' Primary key 90001 can repeat here because this row lives in the other database. Its
        ' school goes in FK_EscolaAgrupamento, not FK_Escola.
        Db.Exec(BdItem.Profissional, "insert into M_Turma (PK_Turma, FK_EscolaAgrupamento, FK_Ano, Designacao, AnoLectivo, FK_ProfessorDirectorTurma) values (90001, 2, 10, 'TP', 2090, 501)")

        Dim turmas = ClassHelper.VerificaDocenteComDT(501, 2090, True)

        Assert.Equal(2, turmas.Count)
        ' eProfissional becomes 0 or 1 so that school, year and kind compare as one integer array.
        ' The regular class must come first.
        Assert.Equal({1, 7, 0}, {turmas(0).idEscola, turmas(0).idAno, If(turmas(0).eProfissional, 1, 0)})
        Assert.Equal("A", turmas(0).designacao)
        Assert.Equal({2, 10, 1}, {turmas(1).idEscola, turmas(1).idAno, If(turmas(1).eProfissional, 1, 0)})
        Assert.Equal("TP", turmas(1).designacao)
        ' Without vocational teaching only the regular class is listed.
        Assert.Single(ClassHelper.VerificaDocenteComDT(501, 2090, False))
    End Sub

End Class
