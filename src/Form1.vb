' Hosts the dashboard dialog: on load it sets the connection strings for the SQL layer and the
' SubSonic providers, then builds one JShowDash with a per-user preference object, populates it
' and opens it unless the stored flag says not to. When the dashboard raises Miminized, Min closes
' it and subscribes Warning to FinishedPopulating, so a black banner appears over the form when
' that event is raised. The banner and its five-second timer are kept in fields and removed
' together by esconde, whether the timer fires or the user clicks.
Imports Gizmox.WebGUI.Forms
Imports System.Timers
Imports System.Threading
Imports System.Math

Public Class Form1
    ''' <summary>
    ''' Created once in Form1_Load and kept after Min closes it, so btShowDash reopens the same
    ''' instance; it becomes Nothing only in FechaDash.
    ''' </summary>
    Dim dash As JShowDash
    Dim lblwarning As Label
    ''' <summary>
    ''' Like lblwarning, Nothing whenever no banner is shown; esconde relies on both checks so it
    ''' can be called more than once.
    ''' </summary>
    Dim tmrWarning As Gizmox.WebGUI.Forms.Timer

#Region "Botões"
    Private Sub btShowDash_Click(sender As Object, e As EventArgs) Handles btShowDash.Click
        If dash Is Nothing Then Return
        dash.ShowDialog()
    End Sub
#End Region


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The core SQL layer and the SubSonic providers each hold their own connection strings,
        ' read from the application's configuration before the dashboard is created and populated.
        InovarMais.Core.SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.Identificacao, System.Configuration.ConfigurationManager.ConnectionStrings("dInovarIdent").ConnectionString)
        InovarMais.Core.SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.EnsinoBasico, System.Configuration.ConfigurationManager.ConnectionStrings("dInovarPreCicloUm").ConnectionString)
        InovarMais.Core.SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.Profissional, System.Configuration.ConfigurationManager.ConnectionStrings("dInovarProfissional").ConnectionString)

        SubSonic.DataService.Providers("SubSonicProviderEnsinoBasico").DefaultConnectionString = System.Configuration.ConfigurationManager.ConnectionStrings("dInovarPreCicloUm").ConnectionString
        SubSonic.DataService.Providers("SubSonicProviderIdentificacao").DefaultConnectionString = System.Configuration.ConfigurationManager.ConnectionStrings("dInovarIdent").ConnectionString
        SubSonic.DataService.Providers("SubSonicProviderProfissional").DefaultConnectionString = System.Configuration.ConfigurationManager.ConnectionStrings("dInovarProfissional").ConnectionString

        Dim preferencias As New PreferenciasUtilizador With {.User = "xxxxx"}
        If dash Is Nothing Then
            dash = New JShowDash("xxxxx", 2023, True, True, preferencias, "9e21d5cf-5321-4f5c-a420-3b6bd8e83155")
        End If
        AddHandler dash.Miminized, AddressOf Min

        dash.Populate(True, 1557)
        dash.Height = Me.Height
        ' On entry the dialog opens only while the user has not asked to skip it; the "Show"
        ' button still opens it.
        If Not preferencias.GetNaoMostrarAoEntrar() Then dash.ShowDialog()
    End Sub

    Private Sub Warning()

        ' Clears a banner and timer left by an earlier call first, so only one banner is on
        ' screen.
        If lblwarning IsNot Nothing Then esconde()

        Dim y As Double
        Dim z As Integer

        ' Centres the 500-pixel-wide label; a 1200-pixel-wide form gives 1200 / 2 - 250 = 350.
        y = ((MyBase.Width / 2) - 250)
        z = 300

        lblwarning = New Label With {.AutoSize = False,
                                    .Width = 500,
                                    .Height = 50,
                                    .Location = New Point(CInt(y), z)
                                    }

        lblwarning.Text = "O carregamento do seu Dashboard finalizou, pode consultar a informação assim que desejar!"
        lblwarning.BackColor = Color.Black
        lblwarning.ForeColor = Color.White
        lblwarning.TextAlign = ContentAlignment.MiddleCenter

        lblwarning.Cursor = Cursors.Hand
        lblwarning.BorderStyle = BorderStyle.FixedSingle
        lblwarning.BorderWidth = 3
        lblwarning.BorderColor = Color.FromArgb(37, 56, 73)

        Me.Controls.Add(lblwarning)
        AddHandler lblwarning.Click, Sub() esconde()

        ' A new timer for each banner; its first tick hides the banner after five seconds, and
        ' esconde then disposes it so it fires no more.
        tmrWarning = New Gizmox.WebGUI.Forms.Timer With {.Interval = 5000}
        AddHandler tmrWarning.Tick, Sub() esconde()
        tmrWarning.Start()

    End Sub

    Private Sub esconde()
        ' Stops the timer before removing the label; both checks make a later call, such as a
        ' click after the tick, do nothing.
        If tmrWarning IsNot Nothing Then
            tmrWarning.Stop()
            tmrWarning.Dispose()
            tmrWarning = Nothing
        End If
        If lblwarning Is Nothing Then Return
        MyBase.Controls.Remove(Me.lblwarning)
        lblwarning.Visible = False
        lblwarning.Dispose()
        lblwarning = Nothing
    End Sub

    Private Sub FechaDash()
        dash.Close()
        dash.Dispose()
        dash = Nothing
    End Sub

    Private Sub Min()

        ' Removing before adding leaves Warning subscribed once, however often the dashboard is
        ' minimised.
        RemoveHandler dash.FinishedPopulating, AddressOf Warning
        AddHandler dash.FinishedPopulating, AddressOf Warning
        ' Close without Dispose, so btShowDash can show this instance again.
        dash.Close()
    End Sub

    ''' <summary>
    ''' Keeps the "don't show on entry" flag per user in the model store, as the class choice is
    ''' kept; a user with nothing stored gets False.
    ''' </summary>
    Public Class PreferenciasUtilizador
        Implements IPreferences
        Public Property User As String

        Public Function GetNaoMostrarAoEntrar() As Boolean Implements IPreferences.GetNaoMostrarAoEntrar
            ' The key joins a fixed prefix with User, e.g. user u1 reads "NaoMostrarAoEntrar#u1",
            ' so User must be set before either call.
            Return NewModelPersistence.DeSerializeModel(Of Boolean)("NaoMostrarAoEntrar#" & User)
        End Function

        Public Sub SetNaoMostrarAoEntrar(val As Boolean) Implements IPreferences.SetNaoMostrarAoEntrar
            NewModelPersistence.SerializeModel(val, "NaoMostrarAoEntrar#" & User)
        End Sub
    End Class

End Class
