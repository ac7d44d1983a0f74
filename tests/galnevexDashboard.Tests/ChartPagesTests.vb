Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports ServiceStack
Imports Xunit

''' <summary>
''' Serves the chart pages with tools/charts.sh for the tests' run, in a Portuguese culture so that
''' decimal commas show, together with ChartSession.aspx beside this file, which puts a GraphCache
''' into the session and reads back its ImagemBase64Url. The session lives in one cookie container.
''' </summary>
Public Class ChartSite
    Implements IDisposable

    ''' <summary>
    ''' Repository root, found by walking up from the test binaries' folder until tools/charts.sh is
    ''' found; tests read src/ through it.
    ''' </summary>
    Public ReadOnly Root As String
    ''' <summary>
    ''' The charts.sh process serving the pages; Dispose stops it.
    ''' </summary>
    Private ReadOnly server As Process
    ''' <summary>
    ''' Shared by every request so the ASP.NET session cookie set on the first answer comes back
    ''' each time; without it Put and the page reads would land in different sessions.
    ''' </summary>
    Private ReadOnly cookies As New CookieContainer

    Public Sub New()
        Root = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(Root, "tools/charts.sh"))
            Root = Path.GetDirectoryName(Root.TrimEnd("/"c))
        Loop
        ' The site is src/ plus the helper page, through links in a folder of its own.
        Dim folder = Directory.CreateDirectory("/tmp/galnevex-charts-tests").FullName
        ' With -sfn, links left by an earlier run are replaced. The folder then holds src/bin,
        ' src/WebComponent, web.config and ChartSession.aspx side by side as one site root.
        Process.Start("ln", String.Format("-sfn {0}/src/bin {0}/src/WebComponent {0}/src/web.config {0}/tests/galnevexDashboard.Tests/ChartSession.aspx {1}/", Root, folder)).WaitForExit()
        Dim start As New ProcessStartInfo(Path.Combine(Root, "tools/charts.sh"), folder) With {.UseShellExecute = False}
        ' A Portuguese culture makes the server format decimals with commas, so the tests can
        ' check that the pages still write dots.
        start.EnvironmentVariables("LANG") = "pt_PT.UTF-8"
        server = Process.Start(start)
        ' Polls up to 120 times, 500 ms apart (about a minute), until a page answers.
        For n = 1 To 120
            Try
                Read("WebComponent/Graph/TreeGraphBlack.aspx?ID_Graf=none")
                Exit For
            Catch ex As WebException When n < 120 AndAlso Not server.HasExited
                Threading.Thread.Sleep(500)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' kill with no signal option sends SIGTERM; the wait then gives the server up to ten
        ' seconds to exit.
        Process.Start("kill", server.Id.ToString).WaitForExit()
        server.WaitForExit(10000)
    End Sub

    ''' <summary>
    ''' Puts the chart into the session under a new id, as the dashboard's controls do.
    ''' </summary>
    Public Function Put(g As GraphCache) As String
        Dim id = Guid.NewGuid.ToString
        ' The chart goes over as its JSON in a POST; ChartSession.aspx stores it in the session
        ' under ID_Graf.
        Send("ChartSession.aspx?ID_Graf=" & id, g.ToJson, "text/plain")
        ' The fresh id is what the tests pass as ID_Graf to the chart pages.
        Return id
    End Function

    Public Function Read(url As String) As String
        Return Send(url, Nothing, Nothing)
    End Function

    Public Function Send(url As String, body As String, type As String) As String
        ' The port is fixed and must be the one charts.sh listens on.
        Dim r = CType(WebRequest.Create("http://127.0.0.1:8316/" & url), HttpWebRequest)
        r.CookieContainer = cookies
        ' A body makes the request a POST; with none it stays a GET.
        If body IsNot Nothing Then
            r.Method = "POST"
            r.ContentType = type
            Dim bytes = Encoding.UTF8.GetBytes(body)
            Using s = r.GetRequestStream()
                s.Write(bytes, 0, bytes.Length)
            End Using
        End If
        ' A status outside the success range makes GetResponse throw a WebException, as does a
        ' refused connection; the start-up poll relies on that.
        Using resp = r.GetResponse(), reader As New StreamReader(resp.GetResponseStream(), Encoding.UTF8)
            Return reader.ReadToEnd()
        End Using
    End Function

End Class

Public Class ChartPagesTests
    Implements IClassFixture(Of ChartSite)

    Private ReadOnly site As ChartSite
    ''' <summary>
    ''' Every page path that the project's code points a box at, e.g. "Saldo/DonutGraphSaldoGeral.aspx".
    ''' </summary>
    Private ReadOnly pages As List(Of String)

    Public Sub New(site As ChartSite)
        Me.site = site
        ' Collects the quoted "WebComponent/Graph/….aspx" literals in the project's sources. The
        ' group stops at a quote or '?', so query strings are dropped and each page is counted
        ' once.
        pages = Directory.GetFiles(Path.Combine(site.Root, "src"), "*.vb").
            SelectMany(Function(f) Regex.Matches(File.ReadAllText(f), """WebComponent/Graph/([^""?]+\.aspx)").Cast(Of Match)()).
            Select(Function(m) m.Groups(1).Value).Distinct().ToList()
        ' Forty-one distinct pages. The Kind counts in the tests below (7, 2, 23, 5) and the 31
        ' accounting pages all rest on this list.
        Assert.Equal(41, pages.Count)
    End Sub

    Private Function Kind(name As String, Optional accounting As Boolean? = Nothing) As List(Of String)
        ' Accounting pages sit in a subfolder such as "Saldo/", so a '/' in the path marks them.
        ' Passing Nothing keeps both kinds.
        Return pages.Where(Function(p) Path.GetFileName(p).StartsWith(name) AndAlso (accounting Is Nothing OrElse p.Contains("/") = accounting)).ToList()
    End Function

    Private Function Page(p As String, id As String) As String
        Return site.Read("WebComponent/Graph/" & p & "?ID_Graf=" & id)
    End Function

    Private Shared Function Chart(ParamArray series() As GraphCache.Info) As GraphCache
        Return New GraphCache With {.GWidth = 400, .GHeight = 300, .Titutlo = "Faltas", .DataSource = series.ToList()}
    End Function

    ''' <summary>
    ''' A series with values under the keys P1, P2...
    ''' </summary>
    Private Shared Function Serie(name As String, ParamArray values() As Double) As GraphCache.Info
        Dim i As New GraphCache.Info With {.SerieName = name}
        For k = 0 To values.Length - 1
            ' Values are keyed P1, P2… in order; for example Serie("Rui", 1.125, 2) gives P1=1.125
            ' and P2=2.
            i.DicValues("P" & (k + 1)) = values(k)
        Next
        Return i
    End Function

    <Fact>
    Public Sub DonutPagesShowEachSeriesFirstValueRoundedEscapedAndTheAccountingColours()
        ' Donuts show only each series' first value, so D'Ana's 9 must not appear. 1.125 rounds to
        ' 1.13, half away from zero, where banker's rounding would give 1.12.
        Dim g = Chart(Serie("D'Ana", 1.125, 9), Serie("Rui", 2))
        g.Titutlo = "Faltas d'hoje"
        g.Cor = "slices: [{color: '#2359B8'}]"
        Dim id = site.Put(g)
        Assert.Equal(7, Kind("Donut").Count)
        For Each p In Kind("Donut")
            Dim html = Page(p, id)
            ' Half away from zero and a dot under a comma culture.
            Assert.Contains("data.addRows([['D\u0027Ana',1.13],['Rui',2]]);", html)
            Assert.Contains("title: 'Faltas d\u0027hoje'", html)
            ' Only accounting donuts get Cor, appended after the pie hole.
            If p.Contains("/") Then Assert.Contains("pieHole: 0.4, slices: [{color: '#2359B8'}] });", html)
        Next
    End Sub

    <Fact>
    Public Sub GaugeMovesFromZeroToTheFirstValueWithRedBelowTheRedLine()
        ' The gauge takes its label and value from the first DicValues entry, and Tooltip becomes
        ' the div's title.
        Dim g = Chart(New GraphCache.Info With {.DicValues = New Dictionary(Of String, Double) From {{"D'Ana", 87.125}}, .Tooltip = "Dados calculados a 01-02-2024"})
        g.RedLine = 75
        Dim html = Page("GaugeGraphBlack.aspx", site.Put(g))
        ' The red band runs from 0 up to RedLine.
        Assert.Contains("redFrom: 0, redTo: 75,", html)
        ' The gauge is first drawn at 0, then redrawn at the value, so it moves from zero.
        Assert.Contains("arrayToDataTable([['Label','Value'],['D\u0027Ana', 0]]), options);", html)
        Assert.Contains("arrayToDataTable([['Label','Value'],['D\u0027Ana', 87.13]]), options);", html)
        ' For a 400×300 chart the div is expected at 380×265.
        Assert.Contains("style=""width:380px; height:265px; margin:auto;"" title=""Dados calculados a 01-02-2024""", html)
        ' With no data the gauge shows 0 and no red.
        html = Page("GaugeGraphBlack.aspx", site.Put(Chart()))
        Assert.Contains("redFrom: 0, redTo: 0,", html)
        ' With no series the label falls back to '%' and the red band is empty.
        Assert.Contains("arrayToDataTable([['Label','Value'],['%', 0]]), options);", html)
    End Sub

    <Fact>
    Public Sub LineShowsEverySeriesWithAllItsValues()
        Dim html = Page("LineGraphBlack.aspx", site.Put(Chart(Serie("D'Ana", 1.125, 2), Serie("Rui", 3))))
        Assert.Contains("arrayToDataTable([['D\u0027Ana',1.13,2],['Rui',3]], true);", html)
    End Sub

    <Fact>
    Public Sub MiniTableShowsOneRowPerStudentAsGiven()
        Dim aluno As New GraphCache.Info
        ' DicValues2 values are written into the JavaScript as given, so text must come already
        ' quoted; the row keeps the order of insertion.
        aluno.DicValues2("Aluno") = "'Ana'"
        aluno.DicValues2("Processo") = "'123'"
        aluno.DicValues2("N.º FD") = "5"
        aluno.DicValues2("Disciplinas das faltas") = "'Mat(3); Port(2); '"
        aluno.DicValues2("Risco proced. disciplinar") = "true"
        Dim html = Page("MiniDashGraphBlack.aspx", site.Put(Chart(aluno)))
        Assert.Contains("data.addColumn('number', 'N.º FD');", html)
        Assert.Contains("data.addRows([['Ana','123',5,'Mat(3); Port(2); ',true]]);", html)
    End Sub

    <Fact>
    Public Sub MultipleBarPagesHeadTheKeysAndSortTheSeriesByName()
        ' Given as Rui then Ana; the pages are expected to sort them to Ana, Rui.
        Dim id = site.Put(Chart(Serie("Rui", 1.125, 2), Serie("Ana", 3, 4)))
        Dim escaped = site.Put(Chart(Serie("D'Ana", 1)))
        Assert.Equal(2, Kind("MultipleBar").Count)
        For Each p In Kind("MultipleBar")
            Assert.Contains("arrayToDataTable([['Faltas','P1','P2'],['Ana',3,4],['Rui',1.13,2]]);", Page(p, id))
            Assert.Contains("arrayToDataTable([['Faltas','P1'],['D\u0027Ana',1]]);", Page(p, escaped))
        Next
    End Sub

    <Fact>
    Public Sub SingleBarPagesSortUnlessDontSortGiveTheMaximumAndTheAccountingColours()
        Dim g = Chart(Serie("Rui", 1.125, 2), Serie("Ana", 3, 4.5))
        g.Cor = "colors:['#2359B8','#7991CF']"
        Dim id = site.Put(g)
        Dim escaped = site.Put(Chart(Serie("D'Ana", 1)))
        Assert.Equal(23, Kind("SingleBar").Count)
        For Each p In Kind("SingleBar")
            Assert.Contains("arrayToDataTable([['Faltas','P1'],['D\u0027Ana',1]]);", Page(p, escaped))
            Dim html = Page(p, id)
            Assert.Contains("arrayToDataTable([['Faltas','P1','P2'],['Ana',3,4.5],['Rui',1.13,2]]);", html)
            ' maxValue is the largest value over all series: 4.5 out of 1.125, 2, 3 and 4.5.
            Assert.Contains("maxValue: 4.5 }", html)
            If p.Contains("/") Then Assert.Contains("colors:['#2359B8','#7991CF'] });", html)
        Next
        ' DontSort keeps the series in the order given.
        g.DontSort = True
        Dim html2 = Page("SingleBarGraphDTBlack.aspx", site.Put(g))
        Assert.Contains("arrayToDataTable([['Faltas','P1','P2'],['Rui',1.13,2],['Ana',3,4.5]]);", html2)
    End Sub

    <Fact>
    Public Sub ComboPagesSortTheSeriesAndShowTheColours()
        Dim g = Chart(Serie("Rui", 1.125, 2), Serie("Ana", 3, 4))
        g.Cor = "colors:['#2359B8','#7991CF']"
        Dim id = site.Put(g)
        Dim escaped = site.Put(Chart(Serie("D'Ana", 1)))
        Assert.Equal(5, Kind("Combo").Count)
        For Each p In Kind("Combo")
            Assert.Contains("arrayToDataTable([['Faltas','P1'],['D\u0027Ana',1]]);", Page(p, escaped))
            Dim html = Page(p, id)
            Assert.Contains("arrayToDataTable([['Faltas','P1','P2'],['Ana',3,4],['Rui',1.13,2]]);", html)
            Assert.Contains("seriesType: 'bars', colors:['#2359B8','#7991CF'] });", html)
        Next
    End Sub

    <Fact>
    Public Sub TreeShowsEachNationalityUnderOneRoot()
        ' The tree hangs one node per key under the root 'Nacionalidades'. Each node is labelled
        ' "key (value)" and uses the value for both size and colour.
        Dim html = Page("TreeGraphBlack.aspx", site.Put(Chart(Serie("", 12, 3))))
        Assert.Contains("['Nacionalidades', null, 0, 0], ['P1 (12)', 'Nacionalidades', 12, 12], ['P2 (3)', 'Nacionalidades', 3, 3]]);", html)
        Dim costa As New GraphCache.Info
        costa.DicValues("Costa d'Ouro") = 2
        Assert.Contains("['Costa d\u0027Ouro (2)', 'Nacionalidades', 2, 2]", Page("TreeGraphBlack.aspx", site.Put(Chart(costa))))
        ' With no series only the header row is sent.
        html = Page("TreeGraphBlack.aspx", site.Put(Chart()))
        Assert.Contains("arrayToDataTable([['Location', 'Parent', 'Market trade volume (size)', 'Market increase/decrease (color)']]);", html)
    End Sub

    <Fact>
    Public Sub PagesThatLookTheIdUpDrawNothingForAnUnknownIdOrNoData()
        Dim empty = site.Put(Chart())
        For Each p In {"MultipleBarGraphBlack.aspx", "MultipleBarGraphDTBlack.aspx", "SingleBarGraphDTBlack.aspx", "TreeGraphBlack.aspx", "Despesa/ComboGraphDespesaFonteFinanciamento.aspx"}
            Assert.DoesNotContain("google.charts.load", Page(p, "unknown"))
            ' An empty chart still gives the tree its header row (see the previous test), so only
            ' the other pages are checked for drawing nothing.
            If Not p.StartsWith("Tree") Then Assert.DoesNotContain("google.charts.load", Page(p, empty))
        Next
        ' The pages that draw whatever they are given answer an unknown id without an error.
        For Each p In {"MiniDashGraphBlack.aspx", "DonutGraphBlack.aspx", "DonutGraphDTBlack.aspx", "GaugeGraphBlack.aspx", "LineGraphBlack.aspx"}
            ' These pages draw whatever they are given, so an unknown id must still give a
            ' complete page rather than an error.
            Assert.Contains("</html>", Page(p, "unknown"))
        Next
    End Sub

    <Fact>
    Public Sub AccountingPagesSendTheDrawnImageBackIntoTheEntry()
        Dim g = Chart(Serie("Rui", 1.125, 2))
        Dim id = site.Put(g)
        Dim accounting = pages.Where(Function(x) x.Contains("/")).ToList()
        ' Thirty-one pages sit in a subfolder.
        Assert.Equal(31, accounting.Count)
        For Each p In accounting
            Assert.Contains("request.send('ImagemBase64Url=' + encodeURIComponent(chart.getImageURI()));", Page(p, id))
            ' Each page gets a different fake image, so a value left in the session by the
            ' previous page would fail the comparison.
            Dim image = "data:image/png;base64,iVBORw0KGgo+/" & p & "="
            ' Posting the form field back to the page stores it in the session's chart entry,
            ' which ChartSession.aspx then returns.
            site.Send("WebComponent/Graph/" & p & "?ID_Graf=" & id, "ImagemBase64Url=" & Uri.EscapeDataString(image), "application/x-www-form-urlencoded")
            Assert.Equal(image, site.Read("ChartSession.aspx?ID_Graf=" & id).Trim())
        Next
    End Sub

End Class
