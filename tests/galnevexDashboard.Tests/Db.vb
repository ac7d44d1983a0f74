Imports System.Configuration
Imports InovarMais.Core
Imports InovarMais.Core.Shared

' The tests share one database and the UI thread's session, so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the SQL helper at the test MariaDB (App.config) as Form1 does, and gives the test
''' thread an HttpContext with a session, as the launcher gives the UI thread.
''' </summary>
Public Module Db

    Private ready As Boolean

    Public Sub Prepare()
        If Not ready Then
            SQL.SetConnectionString(BdItem.Identificacao, ConfigurationManager.ConnectionStrings("dInovarIdent").ConnectionString)
            SQL.SetConnectionString(BdItem.EnsinoBasico, ConfigurationManager.ConnectionStrings("dInovarPreCicloUm").ConnectionString)
            SQL.SetConnectionString(BdItem.Profissional, ConfigurationManager.ConnectionStrings("dInovarProfissional").ConnectionString)
            ready = True
            ' Reference rows every test shares: school 1 counts in semesters from 2080 on, so
            ' years before 2080 run in term mode and years from 2080 on in semester mode.
            Exec(BdItem.Identificacao, "replace into Escola (PK_Escola, UsaSemestres, AnoInicialSemestres) values (1, 1, 2080);" &
                 "replace into EscolasAgrupamento (PK_EscolasAgrupamento, Sigla, NomeEscola) values (1, 'ESA', 'Escola A'), (2, 'ESB', 'Escola B');" &
                 "replace into NivelEnsino (IdNivelEnsino, Abreviatura) values (1, 'PRE'), (2, '1C'), (3, '2C'), (4, '3C'), (5, 'SEC');" &
                 "replace into Nacionalidade_Misi (IdNacionalidade, Nacionalidade) values (620, 'Portuguesa'), (76, 'Brasileira'), (724, 'Espanhola');" &
                 "replace into NomeAnoEscolar (Pk_NomeAnoEscolar, NomeAbreviadoParaTurma, Fk_NivelEnsino) values (1, 'Pré', 1), (5, '1.º', 2), (6, '2.º', 2), (7, '3.º', 2), (8, '4.º', 2)," &
                 " (9, '5.º', 3), (10, '6.º', 3), (11, '7.º', 4), (12, '8.º', 4), (13, '9.º', 4), (14, '10.º', 5), (15, '11.º', 5), (16, '12.º', 5)")
        End If
        If System.Web.HttpContext.Current Is Nothing Then System.Web.HttpContext.Current = Launcher.NewHttpContext()
    End Sub

    ''' <summary>
    ''' Runs statements separated by ";" on one database, with no parameters.
    ''' </summary>
    Public Sub Exec(bd As BdItem, statements As String)
        Prepare()
        For Each s In statements.Split(";"c)
            If s.Trim() <> "" Then SQL.X(bd, s, SQL.EmptyParam)
        Next
    End Sub

End Module

''' <summary>
''' What the tests do to the program's controls as a user would.
''' </summary>
Public Module Ui

    ''' <summary>Clicks a control the way Windows Forms does, through its protected OnClick.</summary>
    Public Sub Click(c As System.Windows.Forms.Control)
        GetType(System.Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

End Module
