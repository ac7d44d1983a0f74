' Computes a teacher's success rate per evaluation period for anoLetivo and for
' anoLetivoAnoAnterior, and writes the results into the shared data object as graph series and
' up/down indicators. Each overload of GetSucesso runs count queries through SQL.Q for positive
' and negative grades. Every query filters by idProfessor, by year, and by enrolments whose
' situation date is empty or later than today. It then divides positives by the total for each
' period. The parameterless overload uses three fixed periods read from the Nota1PPositiva to
' Nota3PPositiva columns. The other pairs each moment with the previous-year moment that has the
' same PeriodoClassico and grades against a threshold of 50 on the maximobase100 scale.
Imports InovarMais
Imports InovarMais.Core
Imports InovarMais.Core.SQL
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Validation
Imports InovarMais.Core.Serialization
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Extensions.DateTimeExt
Imports InovarMais.Core.Extensions.EnumerableExt
Imports System.Data.SqlClient
Imports System.Data
Imports InovarDal
Imports InovarDal.IdentOrmModel
Imports System.Web.HttpUtility
Imports ServiceStack
Imports ServiceStack.OrmLite
Imports ServiceStack.OrmLite.SqlServer
Imports RestSharp
Imports System.Data.SqlClient.SqlParameter

Partial Public Class DataGeneratorDocente

#Region "Sucesso"
    ''' <summary>
    ''' Each query returns one row per period, holding a count and the period number. The rows are
    ''' later picked out per period with DataTable.Select, so the union order does not matter.
    ''' </summary>
    Private Sub GetSucesso()

        ' {0} is replaced by the grade column name and {1} by the period number, which becomes the
        ' literal Periodo value. A row counts as positive when that column is not 0.
        Dim qpositivas As String
        qpositivas = "select count({0}) Positivas, {1} Periodo from M_Turma " +
            "join M_Matricula on PK_Turma = M_Matricula.FK_Turma " +
            "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " +
            "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " +
            "join M_OfertaProfessor on LM.FK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno " +
            "where AnoLectivo = @anoLetivo " +
            "and {0} <> 0 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " +
            " and fk_professor = @idProfessor"

        Dim listqtodos As New List(Of String)
        Dim listqpositivas As New List(Of String)
        For i As Integer = 1 To 3
            ' Only {0} and {1} appear in the template, so the year is taken from the @anoLetivo
            ' parameter and not from text formatting.
            listqtodos.Add(qpositivas.FormatWith("Nota" + i.ToString + "PPositiva", i, anoLetivo))
        Next
        ' Positive counts for the current year. The three per-period selects are joined with
        ' union, so each Periodo appears at most once.
        Dim todosanoatual As DataTable = SQL.Q(BdItem.Novo, String.Join(" union ", listqtodos), parameter(Of Integer)("idProfessor", idProfessor),
                   parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivo))

        For i As Integer = 1 To 3
            listqpositivas.Add(qpositivas.FormatWith("Nota" + i.ToString + "PPositiva", i))
        Next
        ' Same positive query, run with anoLetivoAnoAnterior, so this table holds the previous
        ' year's positive counts.
        Dim todosanoanterior As DataTable = SQL.Q(BdItem.Novo, String.Join(" union ", listqpositivas), parameter(Of Integer)("idProfessor", idProfessor),
                  parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior))

        ' Reuses the variable for the negative template. It is identical except that it counts
        ' rows whose period column equals 0, and the count column is named Negativas.
        qpositivas = "select count({0}) Negativas, {1} Periodo from M_Turma " +
            "join M_Matricula on PK_Turma = M_Matricula.FK_Turma " +
            "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " +
            "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " +
            "join M_OfertaProfessor on LM.FK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno " +
            "where AnoLectivo = @anoLetivo " +
            "and {0} = 0 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " +
            " and fk_professor = @idProfessor"

        ' The lists still hold the positive queries. Without clearing them, the unions below would
        ' mix positive and negative selects.
        listqtodos.Clear()
        listqpositivas.Clear()

        For i As Integer = 1 To 3
            listqtodos.Add(qpositivas.FormatWith("Nota" + i.ToString + "PPositiva", i))
        Next
        Dim todos As DataTable = SQL.Q(BdItem.Novo, String.Join(" union ", listqtodos), parameter(Of Integer)("idProfessor", idProfessor),
                   parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivo))

        For i As Integer = 1 To 3
            listqpositivas.Add(qpositivas.FormatWith("Nota" + i.ToString + "PPositiva", i))
        Next
        ' Negative counts for the previous year, stored in a table named positivas. The loop below
        ' reads it as Negativas.
        Dim positivas As DataTable = SQL.Q(BdItem.Novo, String.Join(" union ", listqpositivas), parameter(Of Integer)("idProfessor", idProfessor),
                  parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior))


        ' Builds the series labels "1 P", "2 P" and "3 P". Each label is the period number
        ' followed by " P".
        For i As Integer = 1 To 3

            Dim dadosanoatualPeriofo As String = i.ToString + " P"
            Dim positivasanoatual As Integer = 0
            ' Sums the count column of the matching rows, read through Try with 0 as its default.
            ' If no row matches, the sum stays 0.
            For Each rw In todosanoatual.Select("Periodo = " & i.ToString())
                positivasanoatual = positivasanoatual + rw.Try("Positivas", 0)
            Next

            Dim negativasanoatual As Integer = 0
            For Each rw In todos.Select("Periodo = " & i.ToString())
                negativasanoatual = negativasanoatual + rw.Try("Negativas", 0)
            Next
            ' VB "/" is floating-point division. For example, 18 positives and 6 negatives give
            ' 1800 / 24 = 75. When both counts are 0, the result is NaN rather than an exception.
            Dim sucessoatual As Double = (positivasanoatual * 100) / (positivasanoatual + negativasanoatual)

            ' Replaces the NaN from 0 / 0 with 0, so the graph and the comparison below get a
            ' number.
            If positivasanoatual + negativasanoatual = 0 Then sucessoatual = 0

            ' Updates an existing series with the same name instead of adding a duplicate, so
            ' calling this again overwrites the "%" value.
            Dim sinfo As GraphCache.Info = data.dataSourceSucesso.Find(Function(Q) Q.SerieName = dadosanoatualPeriofo)
            If sinfo Is Nothing Then
                Dim dicsuc As New Dictionary(Of String, Double)
                dicsuc("%") = sucessoatual
                data.dataSourceSucesso.Add(New GraphCache.Info With {
                    .SerieName = dadosanoatualPeriofo,
                    .DicValues = dicsuc
                })
            Else
                sinfo.DicValues.Item("%") = sucessoatual
            End If

            Dim positivasanerior As Integer = 0
            For Each rw In todosanoanterior.Select("Periodo = " & i.ToString())
                positivasanerior = positivasanerior + rw.Try("Positivas", 0)
            Next

            Dim negativasanerior As Integer = 0
            For Each rw In positivas.Select("Periodo = " & i.ToString())
                negativasanerior = negativasanerior + rw.Try("Negativas", 0)
            Next
            ' The previous-year rate is computed the same way, for example 10 positives and 10
            ' negatives give 50. A previous year with no grades also yields 0.
            Dim sucessoanterior As Double = (positivasanerior * 100) / (positivasanerior + negativasanerior)

            If positivasanerior + negativasanerior = 0 Then sucessoanterior = 0

            ' The flag is true only when the current rate is strictly higher. With equal rates,
            ' such as both 0, it is false. The tooltip shows the previous rate, using the default
            ' number-to-string conversion.
            If i = 1 Then
                data.sucessoSubuiu1P = sucessoatual > sucessoanterior
                data.sucessoSubuiu1PTooltip = "Ano anterior: " & sucessoanterior & "%"
            End If
            If i = 2 Then
                data.sucessoSubuiu2P = sucessoatual > sucessoanterior
                data.sucessoSubuiu2PTooltip = "Ano anterior: " & sucessoanterior & "%"
            End If
            If i = 3 Then
                data.sucessoSubuiu3P = sucessoatual > sucessoanterior
                data.sucessoSubuiu3PTooltip = "Ano anterior: " & sucessoanterior & "%"
            End If
        Next
    End Sub
    ''' <summary>
    ''' Moment-based version: momentos are the current year's evaluation moments and
    ''' momentosAnteriores the previous year's. Queries are run per moment and their rows
    ''' accumulated into four tables that the second loop reads back by moment id.
    ''' </summary>
    Private Sub GetSucesso(momentos As List(Of OrganizacaoPeriodo), momentosAnteriores As List(Of OrganizacaoPeriodo))
        Dim todosanoatual As DataTable = Nothing
        Dim positivas As DataTable = Nothing
        Dim todosanoanterior As DataTable = Nothing
        Dim todos As DataTable = Nothing

        For Each mnt In momentos
            ' Only moments with a previous-year moment of the same PeriodoClassico are queried;
            ' the output loop applies the same filter, so if none match the tables stay Nothing
            ' and are never read.
            Dim mntant = momentosAnteriores.FirstOrDefault(Function(Q) Q.PeriodoClassico = mnt.PeriodoClassico)
            If mntant Is Nothing Then Continue For
            Dim qpositivas As String
            ' {0} becomes the moment id, exposed as the Momento column so the merged rows can be
            ' told apart. A grade counts as positive when maximobase100 is 50 or more. Avaliacao
            ' is matched on both enrolment and year.
            qpositivas = "select count(a.Id) Positivas, {0} Momento from M_Turma  t " +
                "join M_Matricula on PK_Turma = M_Matricula.FK_Turma  " +
                "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " +
                "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " +
                "join M_OfertaProfessor on LM.FK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno " +
                "join Avaliacao a on pk_matricula = a.matricula and t.anolectivo = a.anolectivo " +
                "join AvaliacaoNotas n on a.NotaId = n.Id " +
                "where t.AnoLectivo = @anoLetivo " +
                "and n.maximobase100 >= 50 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)  " +
                "and fk_professor = @idProfessor " +
                "and momento = @momentoId"


            ' The first result creates the table and later results are merged into it. Despite its
            ' name, this table collects the current year's positive counts, keyed by mnt.Id.
            If todosanoanterior Is Nothing Then
                todosanoanterior = SQL.Q(BdItem.Novo, qpositivas.FormatWith(mnt.Id), parameter(Of Integer)("idProfessor", idProfessor),
                       parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivo), parameter(Of Integer)("momentoId", mnt.Id))
            Else
                todosanoanterior.Merge(SQL.Q(BdItem.Novo, qpositivas.FormatWith(mnt.Id), parameter(Of Integer)("idProfessor", idProfessor),
                                       parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivo), parameter(Of Integer)("momentoId", mnt.Id)))
            End If

            ' This table receives the previous year's positives (anoLetivoAnoAnterior with
            ' mntant.Id).
            If todosanoatual Is Nothing Then
                todosanoatual = SQL.Q(BdItem.Novo, qpositivas.FormatWith(mntant.Id), parameter(Of Integer)("idProfessor", idProfessor),
                       parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), parameter(Of Integer)("momentoId", mntant.Id))
            Else
                todosanoatual.Merge(SQL.Q(BdItem.Novo, qpositivas.FormatWith(mntant.Id), parameter(Of Integer)("idProfessor", idProfessor),
                                       parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), parameter(Of Integer)("momentoId", mntant.Id)))
            End If

            ' The negative template differs only in the maximobase100 < 50 condition and the
            ' Negativas column name. A grade is therefore counted on exactly one side of the 50
            ' threshold.
            qpositivas = "select count(a.Id) Negativas, {0} Momento from M_Turma  t " +
                "join M_Matricula on PK_Turma = M_Matricula.FK_Turma  " +
                "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " +
                "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " +
                "join M_OfertaProfessor on LM.FK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno " +
                "join Avaliacao a on pk_matricula = a.matricula and t.anolectivo = a.anolectivo " +
                "join AvaliacaoNotas n on a.NotaId = n.Id " +
                "where t.AnoLectivo = @anoLetivo " +
                "and n.maximobase100 < 50 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)  " +
                "and fk_professor = @idProfessor " +
                "and momento = @momentoId"

            ' Current-year negative counts per mnt.Id.
            If todos Is Nothing Then
                todos = SQL.Q(BdItem.Novo, qpositivas.FormatWith(mnt.Id), parameter(Of Integer)("idProfessor", idProfessor),
                                       parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivo), parameter(Of Integer)("momentoId", mnt.Id))
            Else
                todos.Merge(SQL.Q(BdItem.Novo, qpositivas.FormatWith(mnt.Id), parameter(Of Integer)("idProfessor", idProfessor),
                                       parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivo), parameter(Of Integer)("momentoId", mnt.Id)))
            End If

            ' Previous-year negative counts per mntant.Id, stored in a table named positivas.
            If positivas Is Nothing Then
                positivas = SQL.Q(BdItem.Novo, qpositivas.FormatWith(mntant.Id), parameter(Of Integer)("idProfessor", idProfessor),
                             parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), parameter(Of Integer)("momentoId", mntant.Id))
            Else
                positivas.Merge(SQL.Q(BdItem.Novo, qpositivas.FormatWith(mntant.Id), parameter(Of Integer)("idProfessor", idProfessor),
                                  parameter(Of Date)("Data", Now.Date), parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior), parameter(Of Integer)("momentoId", mntant.Id)))
            End If

        Next

        ' Re-applies the same pairing as the query loop, so every table read below has been filled
        ' at least once.
        For Each momento In momentos
            Dim momentoAnterior = momentosAnteriores.FirstOrDefault(Function(Q) Q.PeriodoClassico = momento.PeriodoClassico)
            If momentoAnterior Is Nothing Then Continue For

            ' The series is named after the moment's short designation, so moments sharing a
            ' DesignacaoCurta overwrite one another's "%" value.
            Dim dadosanoatualPeriofo As String = momento.DesignacaoCurta
            Dim positivasanoatual As Integer = 0
            For Each rw In todosanoanterior.Select("Momento = " & momento.Id)
                positivasanoatual = positivasanoatual + rw.Try("Positivas", 0)
            Next

            Dim negativasanoatual As Integer = 0

            For Each rw In todos.Select("Momento = " & momento.Id)
                negativasanoatual = negativasanoatual + rw.Try("Negativas", 0)
            Next
            ' Same percentage as in the other overload. For example, 30 positives and 10 negatives
            ' give 3000 / 40 = 75, and 0 / 0 is reset to 0 below.
            Dim sucessoatual As Double = (positivasanoatual * 100) / (positivasanoatual + negativasanoatual)

            If positivasanoatual + negativasanoatual = 0 Then sucessoatual = 0

            Dim sinfo As GraphCache.Info = data.dataSourceSucesso.Find(Function(Q) Q.SerieName = dadosanoatualPeriofo)
            If sinfo Is Nothing Then
                Dim dicsuc As New Dictionary(Of String, Double)
                dicsuc("%") = sucessoatual
                data.dataSourceSucesso.Add(New GraphCache.Info With {
                    .SerieName = dadosanoatualPeriofo,
                    .DicValues = dicsuc
                })
            Else
                sinfo.DicValues.Item("%") = sucessoatual
            End If

            Dim positivasanerior As Integer = 0
            For Each rw In todosanoatual.Select("Momento = " & momentoAnterior.Id)
                positivasanerior = positivasanerior + rw.Try("Positivas", 0)
            Next

            Dim negativasanerior As Integer = 0
            For Each rw In positivas.Select("Momento = " & momentoAnterior.Id)
                negativasanerior = negativasanerior + rw.Try("Negativas", 0)
            Next
            Dim sucessoanterior As Double = (positivasanerior * 100) / (positivasanerior + negativasanerior)

            If positivasanerior + negativasanerior = 0 Then sucessoanterior = 0

            ' Only PeriodoClassico values 1, 2 and 3 set indicators; other moments only feed the
            ' graph series. If several moments share a PeriodoClassico, the last one in the list
            ' decides the flag.
            If momento.PeriodoClassico = 1 Then
                data.sucessoSubuiu1P = sucessoatual > sucessoanterior
                data.sucessoSubuiu1PTooltip = "Ano anterior: " & sucessoanterior & "%"
            End If
            If momento.PeriodoClassico = 2 Then
                data.sucessoSubuiu2P = sucessoatual > sucessoanterior
                data.sucessoSubuiu2PTooltip = "Ano anterior: " & sucessoanterior & "%"
            End If
            If momento.PeriodoClassico = 3 Then
                data.sucessoSubuiu3P = sucessoatual > sucessoanterior
                data.sucessoSubuiu3PTooltip = "Ano anterior: " & sucessoanterior & "%"
            End If
        Next
    End Sub
#End Region

End Class
