Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports InovarMais.Core.Shared
Imports Xunit

''' <summary>
''' The activities gauges of the Direção and Docente views, with the PAA server stand-in (stubs/Paa)
''' started on a free local port and the ApiEndPoint row 19 pointing at it.
''' </summary>
Public Class PaaTests
    Implements IDisposable

    ''' <summary>
    ''' Runs before and after every test, because xUnit builds a new instance per test and disposes
    ''' it. Endpoint row 19 and the link rows in 78000-78999 therefore never outlive a test or reach
    ''' the next one.
    ''' </summary>
    Private Const Cleanup As String = "delete from ApiEndPoint where AppItem = 19; delete from LigacaoUtilizadorProfessor where PK_LigacaoUtilizadorProfessor between 78000 and 78999"
    ''' <summary>
    ''' Set only by StartServer; it stays Nothing in tests that never start a server.
    ''' </summary>
    Private server As Process

    Public Sub New()
        ' Clearing first keeps the fixed-key insert below from meeting a row left behind by an
        ' earlier run that ended before Dispose.
        Db.Exec(BdItem.Identificacao, Cleanup)
        ' Teacher 78500 has a link row, whose teacher id the Docente view sends to the PAA.
        Db.Exec(BdItem.Identificacao, "insert into LigacaoUtilizadorProfessor (PK_LigacaoUtilizadorProfessor, Fk_Utilizador, Fk_Professor) values (78000, 78001, 78500)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Db.Exec(BdItem.Identificacao, Cleanup)
        If server IsNot Nothing Then server.Kill() : server.Dispose()
    End Sub

    Private Sub StartServer(ParamArray args As String())
        ' Port 0 makes the system pick a free port. The probe is stopped again so the server can
        ' bind that same number.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' Resolved five levels up from the test output folder, then into the Debug build of the
        ' stubs/Paa project, so that project must be built first.
        Dim exe = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/Paa/bin/Debug/net48/galnevex.Dashboard.Paa.exe"))
        ' Output is redirected so the ready line can be read. The quoted path survives spaces, and
        ' the port comes first, followed by every argument joined by single spaces.
        server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " " & String.Join(" ", args)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' ReadLine blocks until the server prints its first line, so the endpoint row is written
        ' only once the server is listening.
        Assert.StartsWith("PAA stand-in listening", server.StandardOutput.ReadLine())
        Db.Exec(BdItem.Identificacao, "insert into ApiEndPoint (AppItem, url) values (19, 'http://127.0.0.1:" & port & "')")
    End Sub

    <Fact>
    Public Sub DirecaoAndDocenteShowTheServersFigures()
        ' 2078: teacher 78500 performed 2 of 3, teacher 78501 1 of 2; 78500's 2077 activities do not count.
        StartServer("--redline 65", "2078 78500 performed", "2078 78500 performed", "2078 78500 planned", "2078 78501 performed", "2078 78501 planned", "2077 78500 planned", "2077 78500 planned")

        ' 2078 holds 5 activities, of which 3 were performed: 3/5 = 60 %. The red line is the 65
        ' passed with --redline.
        Dim direcao = New DataGeneratorDirecao(2078, False, False, "key").data.dataSourceAtividadesRealizadas.Single()
        Assert.Equal({60.0, 65.0}, {direcao.DicValues(" "), direcao.RedLine})
        Dim docente = New DataGeneratorDocente(2078, False, 78500, "key").GetData()
        Dim gauge = docente.dataSourceAtividadesPAA.Single()
        ' Teacher 78500 performed 2 of 3, which is 66.7 %, expected here as 67. Its 3 activities
        ' in 2078 give nAtividadesPAA.
        Assert.Equal({67.0, 65.0}, {gauge.DicValues(" "), gauge.RedLine})
        Assert.Equal(3, docente.nAtividadesPAA)
    End Sub

    <Fact>
    Public Sub AYearWithoutActivitiesShowsZeroAndARequestWithoutKeyIsRefused()
        StartServer("--redline 65", "2077 78500 performed")

        Dim direcao = New DataGeneratorDirecao(2078, False, False, "key").data.dataSourceAtividadesRealizadas.Single()
        ' With no 2078 activities the value is 0, but the red line still comes from the server.
        Assert.Equal({0.0, 65.0}, {direcao.DicValues(" "), direcao.RedLine})
        Dim docente = New DataGeneratorDocente(2078, False, 78500, "key").GetData()
        Assert.Equal({0.0, 65.0}, {docente.dataSourceAtividadesPAA.Single().DicValues(" "), docente.dataSourceAtividadesPAA.Single().RedLine})
        Assert.Equal(0, docente.nAtividadesPAA)

        ' Refused: the Direção gauge shows 0 with no red line, the Docente figures stay unset.
        direcao = New DataGeneratorDirecao(2078, False, False, "").data.dataSourceAtividadesRealizadas.Single()
        Assert.Equal({0.0, 0.0}, {direcao.DicValues(" "), direcao.RedLine})
        Assert.Empty(New DataGeneratorDocente(2078, False, 78500, "").GetData().dataSourceAtividadesPAA)
    End Sub

    <Fact>
    Public Sub WithoutAUsableEndpointTheViewsOpenWithoutPaaFigures()
        ' Nothing leaves row 19 absent, since Cleanup removed it. The second pass inserts a row
        ' whose url cannot be parsed.
        For Each url In {Nothing, "not a url"}
            If url IsNot Nothing Then Db.Exec(BdItem.Identificacao, "insert into ApiEndPoint (AppItem, url) values (19, '" & url & "')")
            Assert.Empty(New DataGeneratorDirecao(2078, False, False, "key").data.dataSourceAtividadesRealizadas)
            Dim docente = New DataGeneratorDocente(2078, False, 78500, "key").GetData()
            Assert.Empty(docente.dataSourceAtividadesPAA)
            Assert.Equal(0, docente.nAtividadesPAA)
        Next
    End Sub

End Class
