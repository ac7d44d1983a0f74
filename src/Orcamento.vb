' Builds the budget dashboard by creating five budget child controls in a fixed order, populating
' each from the same Estatistica and adding it to its own panel.
Imports Gizmox.WebGUI.Forms
Imports galnevex.Dashboard.Shared

Public Class Orcamento
    Inherits UserControl
    ''' <summary>
    ''' Populate sets this field before the Mostra methods run, because they read it instead of
    ''' taking a parameter.
    ''' </summary>
    Private dtSource As Estatistica
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Each call creates new child controls and adds them without removing earlier ones, so a
    ''' second call duplicates the panel contents.
    ''' </summary>
    Public Sub Populate(ByVal source As Estatistica)
        dtSource = source
        MostraOrcGeral()
        MostraOrcFonteFinanciamento()
        MostraOrcRubrica()
        MostraOrcDisponivel()
        MostraOrcAnalogo()
    End Sub

    Private Sub MostraOrcGeral()
        Dim Tm = New OrcGeral()
        Tm.Populate(dtSource)
        PanelGeral.Controls.Add(Tm)
    End Sub

    Private Sub MostraOrcFonteFinanciamento()
        Dim Tm = New OrcFonteFinanciamento()
        Tm.Populate(dtSource)
        PanelFonteFinanciamento.Controls.Add(Tm)
    End Sub

    Private Sub MostraOrcRubrica()
        Dim Tm = New OrcRubrica()
        Tm.Populate(dtSource)
        PanelRubrica.Controls.Add(Tm)
    End Sub

    Private Sub MostraOrcDisponivel()
        Dim Tm = New OrcDisponivel()
        Tm.Populate(dtSource)
        PanelDisponivel.Controls.Add(Tm)
    End Sub

    Private Sub MostraOrcAnalogo()
        Dim Tm = New OrcAnalogo()
        Tm.Populate(dtSource)
        PanelAnalogo.Controls.Add(Tm)
    End Sub
End Class
