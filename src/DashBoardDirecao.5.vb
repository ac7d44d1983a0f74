' Builds the student-count detail of the management dashboard for one or more school-cycle
' categories. It filters the class list in dtSource.lTurmas into per-year totals, fills
' flowEscolas with one row per school and feeds a donut graph. The method reads and writes
' lastClicked and the panel height, and together these decide whether a click opens or closes the
' detail. Graph data is not handed to the page directly: it is stored in SessionH.GrafSession
' under a fresh GUID, and the embedded page gets that GUID in its query string.
Imports System.Linq
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common
Imports InovarDal
Imports PlataformaWF
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Extensions

Partial Public Class DashBoardDirecao
    Inherits UserControl


    ''' <summary>
    ''' Each Boolean selects one category (c1, c2, c3, sec, pro, mapped to lastClicked 1 to 5), so a
    ''' caller normally passes exactly one True.
    ''' </summary>
    Private Sub PreencheDetalheAlunos(c1 As Boolean, c2 As Boolean, c3 As Boolean, sec As Boolean, pro As Boolean)
        ' Rows are cleared before the toggle check, so collapsing also leaves the school list
        ' empty.
        flowEscolas.Controls.Clear()
        Dim flag As Boolean = False
        ' flag becomes True only when a requested category is the same one recorded by the
        ' previous click.
        If c1 AndAlso lastClicked = 1 Then flag = True
        If c2 AndAlso lastClicked = 2 Then flag = True
        If c3 AndAlso lastClicked = 3 Then flag = True
        If sec AndAlso lastClicked = 4 Then flag = True
        If pro AndAlso lastClicked = 5 Then flag = True

        ' Toggle example: after c2 is opened (height 270, lastClicked 2), a second c2 click
        ' shrinks the panel to 105 and stops. A third c2 click sees height 105, so it expands and
        ' rebuilds.
        If PAUnidadeOrganica.Height = 270 AndAlso flag = True Then
            PAUnidadeOrganica.Height = 105
            Exit Sub
        End If
        ' Reaching this line means the detail is being shown, whether it is new or for a different
        ' category.
        PAUnidadeOrganica.Height = 270

        ' lastClicked is updated only after the collapse test, so that test always compares
        ' against the previous click. If several flags are True, the highest-numbered one is kept.
        If c1 Then lastClicked = 1
        If c2 Then lastClicked = 2
        If c3 Then lastClicked = 3
        If sec Then lastClicked = 4
        If pro Then lastClicked = 5

        Dim aux As List(Of DashBoardSupervisor.Turma) = New List(Of DashBoardSupervisor.Turma)

        ' All twelve column headers are hidden first, so only the branches below decide which ones
        ' appear.
        lblTitulo1.Visible = False
        lblTitulo2.Visible = False
        lblTitulo3.Visible = False
        lblTitulo4.Visible = False
        lblTitulo5.Visible = False
        lblTitulo6.Visible = False
        lblTitulo7.Visible = False
        lblTitulo8.Visible = False
        lblTitulo9.Visible = False
        lblTitulo10.Visible = False
        lblTitulo11.Visible = False
        lblTitulo12.Visible = False

        ' lGraf collects series from every True branch, each series holding one key equal to its
        ' own name.
        Dim lGraf As New List(Of GraphCache.Info)

        If c1 Then
            ' Unlike the other cycles, c1 keeps classes with idAno 5 to 8 and sums the separate
            ' per-year counters (numAlunos1Ano…numAlunos4Ano) rather than grouping numAlunos by
            ' idAno.
            aux = dtSource.lTurmas.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno.IsIn({5, 6, 7, 8}))

            lblTitulo1.Visible = True
            lblTitulo2.Visible = True
            lblTitulo3.Visible = True
            lblTitulo4.Visible = True

            Dim dictionary1Ano As New Dictionary(Of String, Double),
                dictionary2Ano As New Dictionary(Of String, Double),
                dictionary3Ano As New Dictionary(Of String, Double),
                dictionary4Ano As New Dictionary(Of String, Double)

            ' An empty filter result still adds the key, with a Sum of 0, so the graph always gets
            ' four series for this cycle.
            dictionary1Ano.Add("1.º Ano", aux.Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos1Ano))
            dictionary2Ano.Add("2.º Ano", aux.Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos2Ano))
            dictionary3Ano.Add("3.º Ano", aux.Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos3Ano))
            dictionary4Ano.Add("4.º Ano", aux.Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos4Ano))

            lGraf.Add(New GraphCache.Info With {.SerieName = "1.º Ano", .DicValues = dictionary1Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "2.º Ano", .DicValues = dictionary2Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "3.º Ano", .DicValues = dictionary3Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "4.º Ano", .DicValues = dictionary4Ano})
        End If

        If c2 Then
            aux = dtSource.lTurmas.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno.IsIn({9, 10}))

            lblTitulo5.Visible = True
            lblTitulo6.Visible = True

            Dim dictionary5Ano As New Dictionary(Of String, Double),
                dictionary6Ano As New Dictionary(Of String, Double)

            ' In this and the following branches each label is paired with one idAno: 9 to 10
            ' here, 11 to 13 for c3, 14 to 16 for sec and pro.
            dictionary5Ano.Add("5.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 9).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))
            dictionary6Ano.Add("6.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 10).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))

            lGraf.Add(New GraphCache.Info With {.SerieName = "5.º Ano", .DicValues = dictionary5Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "6.º Ano", .DicValues = dictionary6Ano})
        End If

        If c3 Then
            aux = dtSource.lTurmas.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno.IsIn({11, 12, 13}))

            lblTitulo7.Visible = True
            lblTitulo8.Visible = True
            lblTitulo9.Visible = True

            Dim dictionary7Ano As New Dictionary(Of String, Double),
                dictionary8Ano As New Dictionary(Of String, Double),
                dictionary9Ano As New Dictionary(Of String, Double)

            dictionary7Ano.Add("7.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 11).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))
            dictionary8Ano.Add("8.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 12).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))
            dictionary9Ano.Add("9.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 13).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))

            lGraf.Add(New GraphCache.Info With {.SerieName = "7.º Ano", .DicValues = dictionary7Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "8.º Ano", .DicValues = dictionary8Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "9.º Ano", .DicValues = dictionary9Ano})
        End If

        If sec Then
            ' sec and pro use the same idAno set and are split only by isProfissional. Both show
            ' the same three headers and produce series with identical names.
            aux = dtSource.lTurmas.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) (Not x.isProfissional) AndAlso x.idAno.IsIn({14, 15, 16}))

            lblTitulo10.Visible = True
            lblTitulo11.Visible = True
            lblTitulo12.Visible = True

            Dim dictionary10Ano As New Dictionary(Of String, Double),
                dictionary11Ano As New Dictionary(Of String, Double),
                dictionary12Ano As New Dictionary(Of String, Double)

            dictionary10Ano.Add("10.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 14).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))
            dictionary11Ano.Add("11.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 15).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))
            dictionary12Ano.Add("12.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 16).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))

            lGraf.Add(New GraphCache.Info With {.SerieName = "10.º Ano", .DicValues = dictionary10Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "11.º Ano", .DicValues = dictionary11Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "12.º Ano", .DicValues = dictionary12Ano})
        End If

        If pro Then
            aux = dtSource.lTurmas.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.isProfissional AndAlso x.idAno.IsIn({14, 15, 16}))

            lblTitulo10.Visible = True
            lblTitulo11.Visible = True
            lblTitulo12.Visible = True

            Dim dictionary10Ano As New Dictionary(Of String, Double),
                dictionary11Ano As New Dictionary(Of String, Double),
                dictionary12Ano As New Dictionary(Of String, Double)

            dictionary10Ano.Add("10.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 14).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))
            dictionary11Ano.Add("11.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 15).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))
            dictionary12Ano.Add("12.º Ano", aux.FindAll(Function(ByVal x As DashBoardSupervisor.Turma) x.idAno = 16).Sum(Function(ByVal x As DashBoardSupervisor.Turma) x.numAlunos))

            lGraf.Add(New GraphCache.Info With {.SerieName = "10.º Ano", .DicValues = dictionary10Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "11.º Ano", .DicValues = dictionary11Ano})
            lGraf.Add(New GraphCache.Info With {.SerieName = "12.º Ano", .DicValues = dictionary12Ano})
        End If

        ' School rows come from aux, which holds the classes of whichever branch assigned it last,
        ' while lGraf keeps series from all branches. With no flag set, aux is empty and no row is
        ' added.
        For Each idEscola In aux.Select(Function(x) x.idEscola).Distinct.ToList
            ' A lookup is made for each distinct school, only to get its display name.
            Dim escAgrupamento As New DALIDENT.EscolasAgrupamento(idEscola)
            Dim ctrlEscola As New LinhaEscola
            ' aux2 narrows the already-filtered classes to this school, so each row's counts are
            ' totals for that school only.
            Dim aux2 As List(Of DashBoardSupervisor.Turma) = aux.FindAll(Function(x) x.idEscola = idEscola)
            If c1 Then
                Dim n1Ano As Integer = aux2.Sum(Function(x) x.numAlunos1Ano)
                Dim n2Ano As Integer = aux2.Sum(Function(x) x.numAlunos2Ano)
                Dim n3Ano As Integer = aux2.Sum(Function(x) x.numAlunos3Ano)
                Dim n4Ano As Integer = aux2.Sum(Function(x) x.numAlunos4Ano)
                ' In VB, + binds tighter than &, so the counts are added before concatenation. For
                ' example, 20, 22, 19 and 21 give "Name: 82".
                ctrlEscola.Populate1C(escAgrupamento.NomeEscola & ": " & n1Ano + n2Ano + n3Ano + n4Ano, n1Ano, n2Ano, n3Ano, n4Ano)
                ' Each branch sets its own row width. If several flags are True, the last branch's
                ' width and Populate call decide the final layout.
                ctrlEscola.Width = 691
            End If
            If c2 Then
                Dim n5Ano As Integer = aux2.FindAll(Function(x) x.idAno = 9).Sum(Function(x) x.numAlunos)
                Dim n6Ano As Integer = aux2.FindAll(Function(x) x.idAno = 10).Sum(Function(x) x.numAlunos)
                ctrlEscola.Populate2C(escAgrupamento.NomeEscola & ": " & n5Ano + n6Ano, n5Ano, n6Ano)
                ctrlEscola.Width = 521
            End If
            If c3 Then
                Dim n7Ano As Integer = aux2.FindAll(Function(x) x.idAno = 11).Sum(Function(x) x.numAlunos)
                Dim n8Ano As Integer = aux2.FindAll(Function(x) x.idAno = 12).Sum(Function(x) x.numAlunos)
                Dim n9Ano As Integer = aux2.FindAll(Function(x) x.idAno = 13).Sum(Function(x) x.numAlunos)

                ctrlEscola.Populate3C(escAgrupamento.NomeEscola & ": " & n7Ano + n8Ano + n9Ano, n7Ano, n8Ano, n9Ano)
                ctrlEscola.Width = 606
            End If
            ' sec and pro share PopulateSec because both cover idAno 14 to 16 and differ only in
            ' which classes reached aux.
            If sec Or pro Then
                Dim n10Ano As Integer = aux2.FindAll(Function(x) x.idAno = 14).Sum(Function(x) x.numAlunos)
                Dim n11Ano As Integer = aux2.FindAll(Function(x) x.idAno = 15).Sum(Function(x) x.numAlunos)
                Dim n12Ano As Integer = aux2.FindAll(Function(x) x.idAno = 16).Sum(Function(x) x.numAlunos)
                ctrlEscola.PopulateSec(escAgrupamento.NomeEscola & ": " & n10Ano + n11Ano + n12Ano, n10Ano, n11Ano, n12Ano)
                ctrlEscola.Width = 606
            End If

            ' The top margin of 5 keeps stacked rows apart inside the flow panel.
            ctrlEscola.Margin = New Padding(0, 5, 0, 0)
            flowEscolas.Controls.Add(ctrlEscola)
        Next

        ' A new GUID for each call keeps this graph's cache entry separate from others stored in
        ' the same session.
        Dim thisGuid2 = Guid.NewGuid.ToString
        SessionH.GrafSession(thisGuid2) = New GraphCache
        SessionH.GrafSession(thisGuid2).DataSource = lGraf
        SessionH.GrafSession(thisGuid2).Titutlo = ""
        ' The graph size is taken from the hosting box, so it matches the area it is drawn in.
        SessionH.GrafSession(thisGuid2).GWidth = AspPageBoxDetalheAno.Width
        SessionH.GrafSession(thisGuid2).GHeight = AspPageBoxDetalheAno.Height

        ' The GUID in ID_Graf is the session key under which the cache was stored just above.
        AspPageBoxDetalheAno.Path = "WebComponent/Graph/DonutGraphBlack.aspx?ID_Graf=" & thisGuid2

        ' Calling Update is what makes the box load the new Path and show the rebuilt graph.
        AspPageBoxDetalheAno.Update()
    End Sub
End Class
