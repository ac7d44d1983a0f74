' Builds the behaviour-record figures kept on the shared data object. Counts of behaviour records
' are read grouped by year, school, class, grade, sign and date, first from the regular source and
' then, when temProfissional is set, from the professional source. Each row's count is added to a
' class in data.lTurmas, and the class is created when its built name is not yet in the list. The
' same rows then fill five dictionaries: totals by sign, by grade, by year name for each sign, and
' by period label for each sign. The regular pass recreates these dictionaries, so it must run
' before the professional pass, which only adds to them.
Imports InovarDal.IdentOrmModel
Imports galnevex.Dashboard.DashBoardSupervisor
Imports InovarMais.Core.SQL
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Extensions.Collections
Imports InovarDal

Partial Public Class DataGeneratorDirecao

    ''' <summary>
    ''' Results are written to data and nothing is returned. The semestres flag picks how a record
    ''' date becomes a period label: from lMomentos when True, otherwise from the three term starts
    ''' and fim3p.
    ''' </summary>
    Private Sub GetRegistosComportamento(semestres As Boolean, lMomentos As List(Of OrganizacaoPeriodo), inici1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date)

#Region "Consumos"

#Region "Registos de Comportamento"


        'iNOVAR

        Dim sqlRegisto As String = "select " &
                        "COUNT(r.PK_MatriculaComportamentoAluno) FaltasComportamento, FK_Ano, FK_Escola, Designacao, " &
                            "Grau_Positivo, Grau, Data " &
                            "from M_Turma " &
                            "join M_Matricula on PK_Turma = FK_Turma " &
                            "join " & SQL.GetBdName(BdItem.Ident) & ".dbo.M_MatriculaComportamentoAluno r on PK_Matricula = r.fk_matricula " &
                            "where AnoLectivo = @anoLetivo and aplicacaoorigem = 2 " &
                            "and FK_SituacaoDaMatricula in (1, 8, 6)  and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " &
                            "group by FK_Ano, FK_Escola, Designacao, Grau_Positivo, Grau, Data "

        ' Each row is a count for one combination of year, school, class, grade, sign and date,
        ' not a single record. Only enrolments in the listed situations that have no situation
        ' date, or one after the generator's situation date, are included.
        Dim lRegistos As List(Of RegistoComportamento) = SQL.Q(
                BdItem.DashboardProfessorTitularSAISJ,
                sqlRegisto,
                SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Data", dataSituacao)).ToTypedList(Of RegistoComportamento)


        ' Classes are matched only by the name from BuildClassName. A class seen for the first
        ' time is added with its year and school, so later rows and the professional pass add to
        ' that same object.
        For Each registo In lRegistos
            Dim turmaRegisto As Turma
            Dim TurmaNomeEscola As String = Me.BuildClassName(registo.FK_Escola, registo.FK_Ano, registo.Designacao, False)
            turmaRegisto = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = TurmaNomeEscola)
            If turmaRegisto Is Nothing Then
                turmaRegisto = New Turma
                turmaRegisto.nomeTurmaEscola = TurmaNomeEscola
                turmaRegisto.idAno = registo.FK_Ano
                turmaRegisto.idEscola = registo.FK_Escola
                data.lTurmas.Add(turmaRegisto)
            End If

            ' A False Grau_Positivo counts as negative and any other value counts as positive. For
            ' example, rows of 3 and 2 for one class with negative grades add 5 to the class's
            ' negative total.
            If registo.Grau_Positivo = False Then
                turmaRegisto.numRegistosComportamento_negativo += registo.FaltasComportamento
            Else
                turmaRegisto.numRegistosComportamento_positivo += registo.FaltasComportamento
            End If
        Next

        ' These dictionaries are recreated here, so figures from an earlier run are discarded and
        ' both passes start from empty totals.
        data.lRegistosComp_Grau = New Dictionary(Of Integer, Integer)
        data.lRegistosComp_Ano_P = New Dictionary(Of String, Integer)
        data.lRegistosComp_Ano_N = New Dictionary(Of String, Integer)
        data.lRegistosComp_Periodo = New Dictionary(Of String, Integer)
        data.lRegistosComp_PN = New Dictionary(Of String, Integer)

        ' Both keys are always set, even to 0 when no rows match, because the professional pass
        ' uses += on them.
        data.lRegistosComp_PN("Positivo") = lRegistos.FindAll(Function(x) x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
        data.lRegistosComp_PN("Negativo") = lRegistos.FindAll(Function(x) x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)


        ' Within one pass each grade id occurs once, so the first pass always takes the assignment
        ' branch. The ContainsKey branch adds the professional counts to grades already seen. For
        ' example, grade 3 rows of 4 and 2 give an entry of 6.
        For Each id In lRegistos.Select(Function(x) x.Grau).Distinct
            If data.lRegistosComp_Grau.ContainsKey(id) Then
                data.lRegistosComp_Grau(id) += lRegistos.FindAll(Function(x) x.Grau = id).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Grau(id) = lRegistos.FindAll(Function(x) x.Grau = id).Sum(Function(x) x.FaltasComportamento)
            End If


        Next

        ' Years are keyed by their abbreviated name from anos rather than by id. Two ids that
        ' share a name therefore add into one entry, which is why the += branch is needed within a
        ' single pass.
        For Each idANO In lRegistos.Select(Function(x) x.FK_Ano).Distinct.OrderBy(Function(x) x)
            Dim ano As DALIDENT.NomeAnoEscolar = anos.FirstOrDefault(Function(x) x.IdAno = idANO)
            If data.lRegistosComp_Ano_P.ContainsKey(ano.NomeAbreviadoParaTurma) Then
                data.lRegistosComp_Ano_P(ano.NomeAbreviadoParaTurma) += lRegistos.FindAll(Function(x) x.FK_Ano = idANO And x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Ano_P(ano.NomeAbreviadoParaTurma) = lRegistos.FindAll(Function(x) x.FK_Ano = idANO And x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
            End If

            If data.lRegistosComp_Ano_N.ContainsKey(ano.NomeAbreviadoParaTurma) Then
                data.lRegistosComp_Ano_N(ano.NomeAbreviadoParaTurma) += lRegistos.FindAll(Function(x) x.FK_Ano = idANO And x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Ano_N(ano.NomeAbreviadoParaTurma) = lRegistos.FindAll(Function(x) x.FK_Ano = idANO And x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)
            End If


        Next

        ' Several dates can fall in the same period, so their counts add into one label. For
        ' example, two dates in the first term with positive counts of 3 and 5 give "1.º P (+)" =
        ' 8.
        For Each dataRegisto In lRegistos.Select(Function(x) x.Data).Distinct

            Dim dataformat As String = ""

            If semestres Then
                ' The first period whose start and end both enclose the date is chosen. Dates
                ' outside every period are skipped and counted in no period entry.
                Dim momento As OrganizacaoPeriodo = lMomentos.FirstOrDefault(Function(x) x.DataInicio <= dataRegisto AndAlso x.DataFim >= dataRegisto)

                If momento Is Nothing Then
                    Continue For
                End If

                dataformat = If(momento Is Nothing, "", momento.DesignacaoCurta)

            Else
                ' The three checks are independent, so when a date matches more than one range the
                ' later label wins. A date matching none keeps the empty label, and its counts go
                ' under the keys " (+)" and " (-)".
                If dataRegisto.IsBetween(inici1p, inicio2p) Then dataformat = "1.º P"
                If dataRegisto.IsBetween(inicio2p, inicio3p) Then dataformat = "2.º P"
                If dataRegisto.IsBetween(inicio3p, fim3p) Then dataformat = "3.º P"
            End If

            ' Each label gets both a (+) and a (-) entry, even when one of the sums is 0.
            If data.lRegistosComp_Periodo.ContainsKey(dataformat & " (+)") Then
                data.lRegistosComp_Periodo(dataformat & " (+)") += lRegistos.FindAll(Function(x) x.Data = dataRegisto And x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Periodo(dataformat & " (+)") = lRegistos.FindAll(Function(x) x.Data = dataRegisto And x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
            End If

            If data.lRegistosComp_Periodo.ContainsKey(dataformat & " (-)") Then
                data.lRegistosComp_Periodo(dataformat & " (-)") += lRegistos.FindAll(Function(x) x.Data = dataRegisto And x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Periodo(dataformat & " (-)") = lRegistos.FindAll(Function(x) x.Data = dataRegisto And x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)
            End If

        Next


        'PROFISSIONAL

        If Not temProfissional Then Exit Sub


        'iNOVAR

        sqlRegisto = "Select " &
                        "COUNT(PK_MatriculaComportamentoAluno) FaltasComportamento, FK_Ano, FK_EscolaAgrupamento FK_Escola, Designacao, " &
                            "Grau_Positivo, Grau, Data from M_MatriculaComportamentoAluno " &
                            "join " & SQL.GetBdName(BdItem.ProfissionalSIGE) & ".dbo.M_Turma on FK_Turma = PK_Turma " &
                            "where AnoLectivo = @anoLetivo and aplicacaoorigem = 1 " &
                            "group by FK_Ano, FK_EscolaAgrupamento, Designacao, Grau_Positivo, Grau, Data "

        ' These counts come from the Ident database, filtered only by year and aplicacaoorigem =
        ' 1, with no enrolment-situation or date filter. The list replaces the regular rows, so
        ' everything below covers only the professional source.
        lRegistos = SQL.Q(
                BdItem.Ident,
                sqlRegisto,
                SQL.Parameter("anoLetivo", anoLetivo)).ToTypedList(Of RegistoComportamento)


        For Each registo In lRegistos
            Dim turmaRegisto As Turma
            ' The last argument is True here, unlike in the regular pass. A professional row joins
            ' an existing class only if its built name equals one already in data.lTurmas.
            Dim TurmaNomeEscola As String = Me.BuildClassName(registo.FK_Escola, registo.FK_Ano, registo.Designacao, True)
            turmaRegisto = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = TurmaNomeEscola)
            If turmaRegisto Is Nothing Then
                turmaRegisto = New Turma
                turmaRegisto.nomeTurmaEscola = TurmaNomeEscola
                turmaRegisto.idAno = registo.FK_Ano
                turmaRegisto.idEscola = registo.FK_Escola
                ' Only classes created in this pass are flagged as professional. A class found by
                ' name keeps its existing flag and just receives the added counts.
                turmaRegisto.isProfissional = True
                data.lTurmas.Add(turmaRegisto)
            End If

            If registo.Grau_Positivo = False Then
                turmaRegisto.numRegistosComportamento_negativo += registo.FaltasComportamento
            Else
                turmaRegisto.numRegistosComportamento_positivo += registo.FaltasComportamento
            End If
        Next


        ' The Positivo and Negativo keys were created in the regular pass, so += is valid here
        ' even when that pass returned no rows.
        data.lRegistosComp_PN("Positivo") += lRegistos.FindAll(Function(x) x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
        data.lRegistosComp_PN("Negativo") += lRegistos.FindAll(Function(x) x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)

        ' Grades seen in the regular pass accumulate here, and new grades are added.
        For Each id In lRegistos.Select(Function(x) x.Grau).Distinct
            If data.lRegistosComp_Grau.ContainsKey(id) Then
                data.lRegistosComp_Grau(id) += lRegistos.FindAll(Function(x) x.Grau = id).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Grau(id) = lRegistos.FindAll(Function(x) x.Grau = id).Sum(Function(x) x.FaltasComportamento)
            End If
        Next

        ' The distinct year values are taken through the collection extension by property name and
        ' ordered. They are then keyed by abbreviated name as in the regular pass, so professional
        ' counts add to the regular totals of the same year name.
        For Each idANO In lRegistos.Distinct("FK_Ano").OrderBy(Function(x) x)
            Dim ano As DALIDENT.NomeAnoEscolar = anos.FirstOrDefault(Function(x) x.IdAno = idANO)
            If data.lRegistosComp_Ano_P.ContainsKey(ano.NomeAbreviadoParaTurma) Then
                data.lRegistosComp_Ano_P(ano.NomeAbreviadoParaTurma) += lRegistos.FindAll(Function(x) x.FK_Ano = idANO And x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Ano_P(ano.NomeAbreviadoParaTurma) = lRegistos.FindAll(Function(x) x.FK_Ano = idANO And x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
            End If

            If data.lRegistosComp_Ano_N.ContainsKey(ano.NomeAbreviadoParaTurma) Then
                data.lRegistosComp_Ano_N(ano.NomeAbreviadoParaTurma) += lRegistos.FindAll(Function(x) x.FK_Ano = idANO And x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Ano_N(ano.NomeAbreviadoParaTurma) = lRegistos.FindAll(Function(x) x.FK_Ano = idANO And x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)
            End If

        Next



        ' Period labels are built as in the regular pass, so professional counts add into the same
        ' "(+)" and "(-)" entries when the labels match.
        For Each dataRegisto In lRegistos.Distinct(Of Date)("Data")

            Dim dataformat As String = ""

            If semestres Then
                Dim momento As OrganizacaoPeriodo = lMomentos.FirstOrDefault(Function(x) x.DataInicio <= dataRegisto AndAlso x.DataFim >= dataRegisto)

                If momento Is Nothing Then
                    Continue For
                End If

                ' The momento is known to be non-null here because the Continue For above has
                ' already skipped unmatched dates.
                dataformat = momento.DesignacaoCurta

            Else
                If dataRegisto.IsBetween(inici1p, inicio2p) Then dataformat = "1.º P"
                If dataRegisto.IsBetween(inicio2p, inicio3p) Then dataformat = "2.º P"
                If dataRegisto.IsBetween(inicio3p, fim3p) Then dataformat = "3.º P"
            End If

            If data.lRegistosComp_Periodo.ContainsKey(dataformat & " (+)") Then
                data.lRegistosComp_Periodo(dataformat & " (+)") += lRegistos.FindAll(Function(x) x.Data = dataRegisto And x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Periodo(dataformat & " (+)") = lRegistos.FindAll(Function(x) x.Data = dataRegisto And x.Grau_Positivo = True).Sum(Function(x) x.FaltasComportamento)
            End If

            If data.lRegistosComp_Periodo.ContainsKey(dataformat & " (-)") Then
                data.lRegistosComp_Periodo(dataformat & " (-)") += lRegistos.FindAll(Function(x) x.Data = dataRegisto And x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)
            Else
                data.lRegistosComp_Periodo(dataformat & " (-)") = lRegistos.FindAll(Function(x) x.Data = dataRegisto And x.Grau_Positivo = False).Sum(Function(x) x.FaltasComportamento)
            End If

        Next

#End Region

#End Region

    End Sub

End Class
