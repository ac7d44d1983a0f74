' Computes, for the professor in idProfessor, the share of positive grades per term in the current
' school year (anoLetivo) and in the previous one (anoLetivoAnoAnterior). Each method builds count
' queries for positive and negative grades in both years and sums the returned rows per term. It
' writes the current-year percentage into the chart series list data.dataSourceQualidadeSucesso,
' updating a series in place when one with the same name already exists. The previous-year
' percentage is only compared with the current one, to set the sucessoQualidadeSubuiu flags and
' tooltips for terms 1 to 3. The parameterless overload works on the fixed Nota1P to Nota3P grade
' columns, while the other works on Avaliacao records for a given list of moments.
Imports InovarDal
Imports InovarDal.IdentOrmModel
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports Gizmox.WebGUI.Common.Interfaces

Partial Public Class DataGeneratorDocente


    Private Sub GetQualidadeSucesso()
        ' Query template: {0} is the counted column, {1} a literal term number returned as
        ' Periodo, {2} the year, {3} the grade column, {4} the accepted value list and {5} either
        ' " in " or " not in " against FK_Ano 14, 15 and 16. COUNT of a column only counts rows
        ' where that column is not null.
        Dim strSql = "select count({0}) Positivas, {1} Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula join M_OfertaProfessor on LM.FK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno where AnoLectivo = {2} and {3} IN ({4}) and M_Turma.FK_Ano {5} (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)  and fk_professor = @idProfessor"

        Dim lsql As New List(Of String)

        For I = 1 To 3
            lsql.Add(strSql.FormatWith("Nota" & I & "PPositiva", I, anoLetivo, "Nota" & I & "P", "'17', '18', '19', '20'", " in "))
            lsql.Add(strSql.FormatWith("Nota" & I & "PPositiva", I, anoLetivo, "Nota" & I & "P", "'4', '5'", " not in "))
        Next
        ' Each SELECT has an aggregate and no GROUP BY, so it returns exactly one row, and the
        ' UNION ALL gives six rows, two per Periodo, which are summed further down.
        Dim dtPosAnoLetivo = SQL.Q([Shared].BdItem.Aplicacao, String.Join(" union all ", lsql), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date))

        ' Emptying the list keeps the current-year SELECTs out of the previous-year batch built
        ' next.
        lsql.Clear()

        For I = 1 To 3
            lsql.Add(strSql.FormatWith("Nota" & I & "PPositiva", I, anoLetivoAnoAnterior, "Nota" & I & "P", "'17', '18', '19', '20'", " in "))
            lsql.Add(strSql.FormatWith("Nota" & I & "PPositiva", I, anoLetivoAnoAnterior, "Nota" & I & "P", "'4', '5'", " not in "))
        Next
        ' Same six-row shape as above, but for anoLetivoAnoAnterior.
        Dim dtPosAnoLetivoAnterior = SQL.Q([Shared].BdItem.Aplicacao, String.Join(" union all ", lsql), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date))

        ' Same template with NOT IN, so it counts the grades outside the accepted list. A null
        ' grade matches neither IN nor NOT IN, so it is counted as neither positive nor negative.
        strSql = "select count({0}) Negativas, {1} Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula join M_OfertaProfessor on LM.FK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno where AnoLectivo = {2} and {3} NOT IN ({4}) and M_Turma.FK_Ano {5} (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)  and fk_professor = @idProfessor"

        ' A fresh list rather than Clear, which has the same effect here because the previous
        ' batch has already run.
        lsql = New List(Of String)

        For I = 1 To 3
            lsql.Add(strSql.FormatWith("Nota" & I & "PPositiva", I, anoLetivo, "Nota" & I & "P", "'17', '18', '19', '20'", " in "))
            lsql.Add(strSql.FormatWith("Nota" & I & "PPositiva", I, anoLetivo, "Nota" & I & "P", "'4', '5'", " not in "))
        Next
        ' Current-year negatives, again two rows per Periodo.
        Dim dtNegAnoLetivo = SQL.Q([Shared].BdItem.Aplicacao, String.Join(" union all ", lsql), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date))

        lsql.Clear()

        For I = 1 To 3
            lsql.Add(strSql.FormatWith("Nota" & I & "PPositiva", I, anoLetivoAnoAnterior, "Nota" & I & "P", "'17', '18', '19', '20'", " in "))
            lsql.Add(strSql.FormatWith("Nota" & I & "PPositiva", I, anoLetivoAnoAnterior, "Nota" & I & "P", "'4', '5'", " not in "))
        Next
        ' Previous-year negatives.
        Dim dtNegAnoLetivoAnterior = SQL.Q([Shared].BdItem.Aplicacao, String.Join(" union all ", lsql), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date))

        'Take care, these types force to class variable do not replace
        For retA = 1 To 3
            ' Copy of the loop variable used in the lambda below. The line above warns against
            ' replacing it.
            Dim per = retA
            Dim positivas As Integer = 0
            Dim negativas As Integer = 0

            ' DataTable.Select filters on the literal Periodo column, which picks up the two rows
            ' (grade range 17 to 20 and grade range 4 to 5) of this term.
            For Each dr In dtPosAnoLetivo.Select("Periodo = " & per)
                positivas += dr.Try("Positivas", 0)
            Next
            For Each dr In dtNegAnoLetivo.Select("Periodo = " & per)
                negativas += dr.Try("Negativas", 0)
            Next

            ' VB's / operator gives a Double, so 15 positive and 5 negative gives 1500 / 20 = 75.
            ' When both counts are 0 the division yields NaN and does not throw, so the check
            ' below replaces it with 0.
            Dim perc = positivas * 100 / (positivas + negativas)

            If positivas + negativas = 0 Then
                perc = 0
            End If

            ' Series are named "1 P", "2 P" and "3 P". A second call finds the existing entry and
            ' only overwrites its "%" value, so no duplicate series is added.
            Dim ndic2 = data.dataSourceQualidadeSucesso.Find(Function(k) k.SerieName = per & " P")
            If ndic2 Is Nothing Then
                Dim dicv As New Dictionary(Of String, Double)
                dicv.Add("%", perc)
                data.dataSourceQualidadeSucesso.Add(New GraphCache.Info With {.SerieName = per & " P", .DicValues = dicv})

            Else
                ndic2.DicValues("%") = perc
            End If

            '****** ANO ANTERIOR *******************'
            Dim positivasAnterior As Integer = 0
            Dim negativasAnterior As Integer = 0

            For Each dr In dtPosAnoLetivoAnterior.Select("Periodo = " & per)
                positivasAnterior += dr.Try("Positivas", 0)
            Next
            For Each dr In dtNegAnoLetivoAnterior.Select("Periodo = " & per)
                negativasAnterior += dr.Try("Negativas", 0)
            Next

            ' The previous-year percentage follows the same rule, including 0 when there are no
            ' grades. It is never added to the chart.
            Dim percAnterior = positivasAnterior * 100 / (positivasAnterior + negativasAnterior)
            If positivasAnterior + negativasAnterior = 0 Then
                percAnterior = 0
            End If


            If per = 1 Then
                ' The comparison is strict, so an equal percentage sets the flag to False. The
                ' tooltip puts the unrounded Double into the text, so 2 out of 3 shows as
                ' 66.6666666666667 in the current culture's format.
                data.sucessoQualidadeSubuiu1P = perc > percAnterior
                data.sucessoQualidadeSubuiu1PTooltip = "Ano anterior: " & percAnterior & "%"
            End If
            If per = 2 Then
                data.sucessoQualidadeSubuiu2P = perc > percAnterior
                data.sucessoQualidadeSubuiu2PTooltip = "Ano anterior: " & percAnterior & "%"
            End If
            If per = 3 Then
                data.sucessoQualidadeSubuiu3P = perc > percAnterior
                data.sucessoQualidadeSubuiu3PTooltip = "Ano anterior: " & percAnterior & "%"
            End If
            '***************************************************************'

        Next

    End Sub

    ''' <summary>
    ''' Same calculation per moment (OrganizacaoPeriodo) instead of fixed terms, reading grades from
    ''' Avaliacao and AvaliacaoNotas. A current moment is paired with the previous-year moment that
    ''' has the same Designacao.
    ''' </summary>
    Private Sub GetQualidadeSucesso(momentos As List(Of OrganizacaoPeriodo), momentosAnteriores As List(Of OrganizacaoPeriodo))

        Dim dtPositivas As DataTable = Nothing
        Dim dtPositivasAnterior As DataTable = Nothing

        Dim dtNegativas As DataTable = Nothing
        Dim dtNegativasAnterior As DataTable = Nothing

        ' These lists are used the same way as in the overload above: '17' to '20' goes with
        ' FK_Ano 14 to 16, and '4' and '5' goes with every other FK_Ano, whatever the variable
        ' names say.
        Dim positivas = "'17', '18', '19', '20'"
        Dim negativas = "'4', '5'"

        For Each momento In momentos
            ' Moments with no previous-year match are skipped. When several moments share a
            ' Designacao, FirstOrDefault takes the first one.
            Dim momentoAnterior = momentosAnteriores.FirstOrDefault(Function(mom) mom.Designacao = momento.Designacao)
            If momentoAnterior Is Nothing Then
                Continue For
            End If

            ' The year and the moment filter are passed as parameters, and {0} is not in the text.
            ' {3} puts the moment Id in as a literal Momento column, so the rows can be told apart
            ' after the per-moment results are merged.
            Dim strSql = "select count(a.Id) Positivas, {3} Momento from M_Turma  t join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula join M_OfertaProfessor on LM.FK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno join Avaliacao a on pk_matricula = a.matricula and t.anolectivo = a.anolectivo join AvaliacaoNotas n on a.NotaId = n.Id where t.AnoLectivo = @anoLetivo and n.valor IN ({1}) and FK_Ano {2} and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)  and fk_professor = @idProfessor and momento = @momentoId"
            ' The first moment creates the table and later moments Merge into it. These result
            ' tables have no primary key, so Merge appends the rows.
            If dtPositivas Is Nothing Then
                ' Two queries per moment: grades 4 or 5 outside FK_Ano 14 to 16, then grades 17 to
                ' 20 inside them. Each returns one count row.
                dtPositivas = SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivo, negativas, " not in (14, 15, 16) ", momento.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("momentoId", momento.Id))
                dtPositivas.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivo, positivas, " in (14, 15, 16) ", momento.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("momentoId", momento.Id)))
            Else
                dtPositivas.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivo, negativas, " not in (14, 15, 16) ", momento.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("momentoId", momento.Id)))
                dtPositivas.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivo, positivas, " in (14, 15, 16) ", momento.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("momentoId", momento.Id)))
            End If

            If dtPositivasAnterior Is Nothing Then
                ' The previous year is queried with momentoAnterior.Id, so its Momento column
                ' holds that Id and not the current moment's Id.
                dtPositivasAnterior = SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivoAnoAnterior, negativas, " not in (14, 15, 16) ", momentoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), SQL.Parameter(Of Integer)("momentoId", momentoAnterior.Id))
                dtPositivasAnterior.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivoAnoAnterior, positivas, " in (14, 15, 16) ", momentoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), SQL.Parameter(Of Integer)("momentoId", momentoAnterior.Id)))
            Else
                dtPositivasAnterior.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivoAnoAnterior, negativas, " not in (14, 15, 16) ", momentoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), SQL.Parameter(Of Integer)("momentoId", momentoAnterior.Id)))
                dtPositivasAnterior.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivoAnoAnterior, positivas, " in (14, 15, 16) ", momentoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), SQL.Parameter(Of Integer)("momentoId", momentoAnterior.Id)))
            End If

            ' Negatives use NOT IN on n.valor with the same pairing of value list and FK_Ano, so a
            ' grade that is in neither range counts as negative for its group.
            strSql = "select count(a.Id) Negativas, {3} Momento from M_Turma  t join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula join M_OfertaProfessor on LM.FK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno join Avaliacao a on pk_matricula = a.matricula and t.anolectivo = a.anolectivo join AvaliacaoNotas n on a.NotaId = n.Id where t.AnoLectivo = @anoLetivo and n.valor not IN ({1}) and FK_Ano {2} and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)  and fk_professor = @idProfessor and momento = @momentoId"
            If dtNegativas Is Nothing Then
                dtNegativas = SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivo, negativas, " not in (14, 15, 16) ", momento.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("momentoId", momento.Id))
                dtNegativas.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivo, positivas, " in (14, 15, 16) ", momento.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("momentoId", momento.Id)))
            Else
                dtNegativas.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivo, negativas, " not in (14, 15, 16) ", momento.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("momentoId", momento.Id)))
                dtNegativas.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivo, positivas, " in (14, 15, 16) ", momento.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("momentoId", momento.Id)))
            End If


            If dtNegativasAnterior Is Nothing Then
                dtNegativasAnterior = SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivoAnoAnterior, negativas, " not in (14, 15, 16) ", momentoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), SQL.Parameter(Of Integer)("momentoId", momentoAnterior.Id))
                dtNegativasAnterior.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivoAnoAnterior, positivas, " in (14, 15, 16) ", momentoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), SQL.Parameter(Of Integer)("momentoId", momentoAnterior.Id)))
            Else
                dtNegativasAnterior.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivoAnoAnterior, negativas, " not in (14, 15, 16) ", momentoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), SQL.Parameter(Of Integer)("momentoId", momentoAnterior.Id)))
                dtNegativasAnterior.Merge(SQL.Q([Shared].BdItem.Aplicacao, strSql.FormatWith(anoLetivoAnoAnterior, positivas, " in (14, 15, 16) ", momentoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of Date)("Data", Now.Date), SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), SQL.Parameter(Of Integer)("momentoId", momentoAnterior.Id)))
            End If

        Next

        ' The skip rule is the same as in the query loop, so any moment that gets past it already
        ' had its queries run, and the four tables are not Nothing when Select is called.
        For Each momento In momentos
            Dim momentoAnterior = momentosAnteriores.FirstOrDefault(Function(mom) mom.Designacao = momento.Designacao)
            If momentoAnterior Is Nothing Then
                Continue For
            End If

            Dim posAnoLetivo As Integer = 0
            Dim negAnoLetivo As Integer = 0


            ' Sums the two rows (grade range 4 to 5 and grade range 17 to 20) that the query loop
            ' produced for this moment.
            For Each dr In dtPositivas.Select("Momento = " & momento.Id)
                posAnoLetivo += dr.Try("Positivas", 0)
            Next

            For Each dr In dtNegativas.Select("Momento = " & momento.Id)
                negAnoLetivo += dr.Try("Negativas", 0)
            Next

            ' For example, 30 positive and 10 negative gives 75. When both are 0 the NaN result is
            ' replaced by 0 below.
            Dim perc = posAnoLetivo * 100 / (posAnoLetivo + negAnoLetivo)

            If posAnoLetivo + negAnoLetivo = 0 Then
                perc = 0
            End If


            ' Series are keyed by DesignacaoCurta, which is a different key from the "n P" names
            ' of the other overload.
            Dim ndic2 = data.dataSourceQualidadeSucesso.Find(Function(k) k.SerieName = momento.DesignacaoCurta)
            If ndic2 Is Nothing Then
                Dim dicv As New Dictionary(Of String, Double)
                dicv.Add("%", perc)
                data.dataSourceQualidadeSucesso.Add(New GraphCache.Info With {.SerieName = momento.DesignacaoCurta, .DicValues = dicv})

            Else
                ndic2.DicValues("%") = perc
            End If

            Dim posAnoLetivoAnterior As Integer = 0
            Dim negAnoLetivoAnterior As Integer = 0

            ' The rows are filtered by the previous moment's Id, because that Id is the one
            ' written into the Momento column of these tables.
            For Each dr In dtPositivasAnterior.Select("Momento = " & momentoAnterior.Id)
                posAnoLetivoAnterior += dr.Try("Positivas", 0)
            Next

            For Each dr In dtNegativasAnterior.Select("Momento = " & momentoAnterior.Id)
                negAnoLetivoAnterior += dr.Try("Negativas", 0)
            Next

            Dim percAnterior = posAnoLetivoAnterior * 100 / (posAnoLetivoAnterior + negAnoLetivoAnterior)
            If posAnoLetivoAnterior + negAnoLetivoAnterior = 0 Then
                percAnterior = 0
            End If

            ' Only PeriodoClassico values 1, 2 and 3 set a flag, and other values leave the flags
            ' as they were. If two moments share a PeriodoClassico, the later one in the list
            ' overwrites the flag and the tooltip.
            If momento.PeriodoClassico = 1 Then
                data.sucessoQualidadeSubuiu1P = perc > percAnterior
                data.sucessoQualidadeSubuiu1PTooltip = "Ano anterior: " & percAnterior & "%"
            End If
            If momento.PeriodoClassico = 2 Then
                data.sucessoQualidadeSubuiu2P = perc > percAnterior
                data.sucessoQualidadeSubuiu2PTooltip = "Ano anterior: " & percAnterior & "%"
            End If
            If momento.PeriodoClassico = 3 Then
                data.sucessoQualidadeSubuiu3P = perc > percAnterior
                data.sucessoQualidadeSubuiu3PTooltip = "Ano anterior: " & percAnterior & "%"
            End If
        Next

    End Sub
End Class
