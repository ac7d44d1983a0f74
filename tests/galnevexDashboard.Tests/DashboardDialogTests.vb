Imports System.Reflection
Imports System.Windows.Forms
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports Xunit

''' <summary>
''' The dashboard dialog as Form1 and JShowDash join it: the combo's views, their background load,
''' the "don't show" preference, the minimise notice, the year change and the error log.
''' </summary>
Public Class DashboardDialogTests
    Implements IDisposable

    ''' <summary>
    ''' Teacher id that directs all three seeded classes and teaches the regular class's one shift.
    ''' The seed SQL repeats this number literally, so the two must change together.
    ''' </summary>
    Private Const Professor As Integer = 3500

    Public Sub New()
        ' Dispose runs first so that rows left by an interrupted run cannot collide with the
        ' primary keys inserted below.
        Dispose()
        ' Every id here sits in the 30000 to 39999 range that Dispose deletes by. Nationality
        ' codes 620 and 76 refer to the reference rows that Db.Prepare replaces.
        Db.Exec(BdItem.Identificacao,
            "insert into AnoLectivo (PK_AnoLectivo, Ano, P1DataInicio, P2DataInicio, P3DataInicio, P3DataFim) values " &
            "(30030, 2030, '2030-09-15', '2031-01-03', '2031-04-08', '2031-06-21'), (30031, 2031, '2031-09-15', '2032-01-03', '2032-04-08', '2032-06-21'), (30032, 2032, '2032-09-15', '2033-01-03', '2033-04-08', '2033-06-21');" &
            "insert into I_IdentAluno (PK_IdentAluno, nome, numeroprocesso, SEXO, ID_Nacionalidade) values (30001, 'Ana', '1', 'F', 620), (30002, 'Rui', '2', 'M', 76), (30003, 'Eva', '3', 'F', 620), (30004, 'Rita', '4', 'F', 620)")
        ' FK_Ano 11 is the NomeAnoEscolar row named "7.º", which is why the combo reads "Direção
        ' de turma (7.º A)". In 2031 class A has two pupils, and in 2032 class B has one.
        Db.Exec(BdItem.EnsinoBasico,
            "insert into M_Turma (PK_Turma, FK_Escola, FK_Ano, Designacao, AnoLectivo, FK_ProfessorDirectorTurma) values (30001, 1, 11, 'A', 2031, 3500), (30002, 1, 12, 'B', 2032, 3500);" &
            "insert into M_Matricula (PK_Matricula, FK_Turma, FK_Aluno, FK_Nivel, Fk_SituacaoDaMatricula) values (30001, 30001, 30001, 11, 1), (30002, 30001, 30002, 11, 1), (30004, 30002, 30004, 12, 1);" &
            "insert into M_OfertaCurricular (PK_OfertaCurricular, FK_Turma, FK_MatrizCurricular) values (30001, 30001, 30001);" &
            "insert into M_OfertaTurno (PK_OfertaTurno, FK_OfertaCurricular, Numero) values (30001, 30001, 1);" &
            "insert into M_LinhaMatricula (PK_LinhaMatricula, FK_Matricula, FK_OfertaTurno, FK_SituacaoMatricula) values (30001, 30001, 30001, 1), (30002, 30002, 30001, 1);" &
            "insert into M_OfertaProfessor (FK_OfertaTurno, FK_Professor) values (30001, 3500)")
        ' The vocational class, whose FK_Ano 14 reads "10.º", gives the combo entry "Pro - 10.º
        ' TP". Its curricular offer points at FK_DistribuicaoCurricular rather than
        ' FK_MatrizCurricular.
        Db.Exec(BdItem.Profissional,
            "insert into M_Turma (PK_Turma, FK_EscolaAgrupamento, FK_Ano, Designacao, AnoLectivo, FK_ProfessorDirectorTurma) values (30003, 2, 14, 'TP', 2031, 3500);" &
            "insert into M_Matricula (PK_Matricula, FK_Aluno) values (30003, 30003);" &
            "insert into M_OfertaCurricular (PK_OfertaCurricular, FK_Turma, FK_DistribuicaoCurricular) values (30003, 30003, 30003);" &
            "insert into M_OfertaTurno (PK_OfertaTurno, FK_OfertaCurricular, Numero) values (30003, 30003, 1);" &
            "insert into M_LinhaMatricula (PK_LinhaMatricula, FK_Matricula, FK_OfertaTurno, FK_SituacaoMatricula) values (30003, 30003, 30003, 1)")
    End Sub

    ''' <summary>
    ''' Deleting by id range leaves the reference rows from Db.Prepare and the other test classes'
    ''' ranges untouched. Preference and log rows are found by the "dialog-test" user name that
    ''' NewDialog passes.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Db.Exec(BdItem.Identificacao, "delete from AnoLectivo where PK_AnoLectivo between 30000 and 39999; delete from I_IdentAluno where PK_IdentAluno between 30000 and 39999;" &
                "delete from _NewModelPersistence where Pk_NewModelPersistence like '%#dialog-test'; delete from d_log where Descricao like '%dialog-test%'")
        For Each bd In {BdItem.EnsinoBasico, BdItem.Profissional}
            Db.Exec(bd, "delete from M_Turma where PK_Turma between 30000 and 39999; delete from M_Matricula where PK_Matricula between 30000 and 39999;" &
                    "delete from M_OfertaCurricular where PK_OfertaCurricular between 30000 and 39999; delete from M_OfertaTurno where PK_OfertaTurno between 30000 and 39999;" &
                    "delete from M_LinhaMatricula where PK_LinhaMatricula between 30000 and 39999")
        Next
        ' M_OfertaProfessor rows have no id in the test range, so this row is removed by its
        ' professor.
        Db.Exec(BdItem.EnsinoBasico, "delete from M_OfertaProfessor where FK_Professor = 3500")
    End Sub

    ''' <summary>
    ''' Reads a member by name whether the designer made it a property or a field, public or not. A
    ''' name that is neither leaves GetField returning Nothing, and the call on it throws.
    ''' </summary>
    Private Shared Function Member(Of T)(owner As Object, name As String) As T
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p = owner.GetType().GetProperty(name, flags)
        ' CType from Object only succeeds when T matches the member's runtime type or one of its
        ' base types.
        If p IsNot Nothing Then Return CType(p.GetValue(owner), T)
        Return CType(owner.GetType().GetField(name, flags).GetValue(owner), T)
    End Function

    Private Shared Sub Invoke(owner As Object, name As String, ParamArray args() As Object)
        ' Only non-public instance methods are searched, which covers form event handlers such as
        ' lblMinimizar_Click.
        owner.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(owner, args)
    End Sub

    ''' <summary>
    ''' Runs the message loop, as the running program does, until the dialog raises FinishedPopulating.
    ''' </summary>
    Private Shared Sub WaitFor(dash As galnevex.Dashboard.JShowDash, action As Action)
        ' The handler is attached before action runs, so an event raised synchronously inside
        ' action still sets finished.
        Dim finished = False
        Dim handler As galnevex.Dashboard.JShowDash.FinishedPopulatingEventHandler = Sub() finished = True
        AddHandler dash.FinishedPopulating, handler
        action()
        ' The 60-second limit ends the loop even if the event never comes. The assert below then
        ' fails with a message instead of hanging the run.
        Dim limit = Date.Now.AddSeconds(60)
        While Not finished AndAlso Date.Now < limit
            ' DoEvents lets queued UI messages run, including whatever raises FinishedPopulating.
            ' Sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' Removing the handler lets WaitFor be called again on the same dialog without an old
        ' handler still attached.
        RemoveHandler dash.FinishedPopulating, handler
        Assert.True(finished, "the view did not finish loading")
    End Sub

    Private Shared Function Visible(dash As galnevex.Dashboard.JShowDash) As Control
        ' Single throws unless exactly one child of PaContent is visible, so every use also checks
        ' that switching views hides the previous one.
        Return Member(Of Control)(dash, "PaContent").Controls.Cast(Of Control).Single(Function(c) c.Visible)
    End Function

    Private Shared Function NewDialog(year As Integer) As galnevex.Dashboard.JShowDash
        ' The user name "dialog-test" is what Dispose's deletes of preference and log rows match
        ' on.
        Dim dash As New galnevex.Dashboard.JShowDash("dialog-test", year, True, True, New galnevex.Dashboard.Form1.PreferenciasUtilizador With {.User = "dialog-test"}, "key")
        dash.Show()
        Return dash
    End Function

    <Fact>
    Public Sub EachEntryOfTheComboLoadsAndShowsItsView()
        ' Year 2031 holds the professor's class A and class TP, but not class B.
        Using dash = NewDialog(2031)
            Dim combo = Member(Of ComboBox)(dash, "cmbTipo")
            ' Populate fills the combo and loads its first entry. WaitFor returns once
            ' FinishedPopulating has been raised.
            WaitFor(dash, Sub() dash.Populate(True, Professor))

            Dim entries = CType(combo.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Value"))).ToList()
            ' Direção comes first, then one entry per directed class with the regular one before
            ' the vocational one, as ClassHelper orders them, then Docente.
            Assert.Equal({"Direção", "Direção de turma (7.º A)", "Direção de turma (Pro - 10.º TP)", "Docente"}, entries)
            ' The first entry loads by itself.
            Assert.IsType(Of galnevex.Dashboard.DashBoardDirecao)(Visible(dash))
            Assert.True(combo.Enabled)
            ' When loading ends the combo is enabled again and the loading panel is hidden.
            Assert.False(Member(Of Control)(dash, "PALoading").Visible)

            ' Entries 1 and 2 both use DashBoardDiretorTurma, but for different classes. Entry 3
            ' is the Docente view.
            Dim views = {GetType(galnevex.Dashboard.DashBoardDiretorTurma), GetType(galnevex.Dashboard.DashBoardDiretorTurma), GetType(galnevex.Dashboard.DashBoardDocente)}
            Dim shown As New List(Of Control)
            For i = 1 To 3
                ' Copies the loop variable so that each lambda captures this pass's value.
                Dim index = i
                WaitFor(dash, Sub() combo.SelectedIndex = index)
                Assert.IsType(views(i - 1), Visible(dash))
                shown.Add(Visible(dash))
            Next
            ' Each directed class gets its own view instance: class A's shows its two pupils and
            ' TP's its one.
            Assert.NotSame(shown(0), shown(1))
            Assert.Equal("2", Member(Of Control)(shown(0), "lblNAlunos").Text)
            Assert.Equal("1", Member(Of Control)(shown(1), "lblNAlunos").Text)

            ' A view chosen again is the one already built.
            Dim count = Member(Of Control)(dash, "PaContent").Controls.Count
            ' Choosing entry 1 again must reuse the cached view: the same instance, with no new
            ' child added to PaContent.
            WaitFor(dash, Sub() combo.SelectedIndex = 1)
            Assert.Same(shown(0), Visible(dash))
            Assert.Equal(count, Member(Of Control)(dash, "PaContent").Controls.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ANewYearRebuildsTheViewOnItsNextSelection()
        Using dash = NewDialog(2031)
            Dim combo = Member(Of ComboBox)(dash, "cmbTipo")
            WaitFor(dash, Sub() dash.Populate(True, Professor))
            ' The 2031 Direção view counts three pupils: two in class A and one in TP.
            Assert.Equal("3", Member(Of Control)(Visible(dash), "lblNAlunos").Text)

            ' Changing the year does not rebuild the visible view. The test therefore moves to
            ' Docente and back, so Direção is rebuilt on its next selection.
            dash.RefreshAnoLetivo(2032)
            WaitFor(dash, Sub() combo.SelectedIndex = 3)
            WaitFor(dash, Sub() combo.SelectedIndex = 0)
            Assert.Equal(2032, dash.AnoLetivoSelecionado)
            ' In 2032 only class B exists, with its single pupil.
            Assert.Equal("1", Member(Of Control)(Visible(dash), "lblNAlunos").Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheDontShowChoiceIsKeptPerUser()
        ' A separate preferences object for the same user reads the stored value, which shows the
        ' tick is persisted and not merely held by the dialog.
        Dim preferencias As New galnevex.Dashboard.Form1.PreferenciasUtilizador With {.User = "dialog-test"}
        Using dash = NewDialog(2031)
            WaitFor(dash, Sub() dash.Populate(True, Professor))
            Dim check = Member(Of CheckBox)(dash, "ckbNaoMostrarMais")
            Assert.False(check.Checked)
            check.Checked = True
            ' Ticking the box stores the choice at once, without closing the dialog.
            Assert.True(preferencias.GetNaoMostrarAoEntrar())
        End Using
        ' A new dialog starts from the stored choice, and unticking it is stored too.
        Using dash = NewDialog(2031)
            WaitFor(dash, Sub() dash.Populate(True, Professor))
            Dim check = Member(Of CheckBox)(dash, "ckbNaoMostrarMais")
            Assert.True(check.Checked)
            check.Checked = False
            Assert.False(New galnevex.Dashboard.Form1.PreferenciasUtilizador With {.User = "dialog-test"}.GetNaoMostrarAoEntrar())
        End Using
    End Sub

    <Fact>
    Public Sub MinimisingClosesTheDialogAndTheNoticeTellsWhenTheLoadEnds()
        Using form As New galnevex.Dashboard.Form1(), dash = NewDialog(2031)
            ' Joined as Form1_Load joins them (Form1_Load itself reads the launcher's configuration,
            ' which a test domain cannot give under a request context).
            form.GetType().GetField("dash", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, dash)
            AddHandler dash.Miminized, CType([Delegate].CreateDelegate(GetType(galnevex.Dashboard.JShowDash.MiminizedEventHandler), form, "Min"), galnevex.Dashboard.JShowDash.MiminizedEventHandler)
            ' Populate runs without WaitFor, so the load is still in progress when the dialog is
            ' minimised. The notice is expected once it ends.
            dash.Populate(True, Professor)

            Invoke(dash, "lblMinimizar_Click", dash, EventArgs.Empty)
            Assert.False(dash.Visible)
            ' The notice is found by its text prefix among the form's own controls. It is looked
            ' up again on each call because it is added and later removed.
            Dim notice As Func(Of Control) = Function() form.Controls.Cast(Of Control).FirstOrDefault(Function(c) c.Text.StartsWith("O carregamento do seu Dashboard finalizou"))
            Dim limit = Date.Now.AddSeconds(60)
            While notice() Is Nothing AndAlso Date.Now < limit
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Assert.NotNull(notice())
            ' A click on the notice takes it away.
            Ui.Click(notice())
            Assert.Null(notice())
        End Using
    End Sub

    <Fact>
    Public Sub AFailingQueryInPopulateIsLogged()
        ' The real connection string is kept so the Finally block can restore it even when an
        ' assert fails, because the SQL settings are shared by all later tests.
        Dim connection = SQL.GetConnectionString(BdItem.EnsinoBasico)
        ' Pointing the regular database at another name makes its queries fail, while the
        ' Identificacao log stays reachable.
        SQL.SetConnectionString(BdItem.EnsinoBasico, connection.Replace("dInovarPreCicloUm", "dInovarMissing"))
        Try
            Using dash = NewDialog(2031)
                dash.Populate(True, Professor)
                ' Populate absorbs the failure: it returns normally and NaoTemRegistos stays
                ' False.
                Assert.False(dash.NaoTemRegistos)
            End Using
        Finally
            SQL.SetConnectionString(BdItem.EnsinoBasico, connection)
        End Try
        ' The log line is expected to contain the failing database name, which is how this query
        ' finds it.
        Dim logged = SQL.Q(BdItem.Identificacao, "select Descricao from d_log where Tipo = 'LogDashboard' and Descricao like '%dInovarMissing%'", SQL.EmptyParam)
        Assert.NotEqual(0, logged.Rows.Count)
        ' Removed here because Dispose only deletes log lines that mention dialog-test.
        Db.Exec(BdItem.Identificacao, "delete from d_log where Descricao like '%dInovarMissing%'")
    End Sub

End Class
