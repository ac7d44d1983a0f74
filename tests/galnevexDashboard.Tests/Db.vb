Imports System.Configuration
Imports InovarMais.Core
Imports InovarMais.Core.Shared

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
