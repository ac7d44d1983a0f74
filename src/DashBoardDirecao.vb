' Declares the fields of a designer-generated partial user control. These are a flow panel, twelve
' title labels, a set of plain and detail panels, a header panel and an ASP page host, along with
' a data source, a user name, eight indicator controls and the index of the last click.
Imports System.Web.UI
Imports Gizmox.WebGUI.Forms
Imports Ani.WebGUI.Forms
Imports InovarDal.Models
Imports System.Web.UI.DataVisualization.Charting
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Common.Resources
Imports InovarMais.Core
Imports InovarMais.Core.classes.UserData
Imports InovarMais.Core.classes.Reports
Imports InovarMais.Core.classes.DashBoards

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DashBoardDirecao
    Inherits Gizmox.WebGUI.Forms.UserControl

    ''' <summary>
    ''' Designer-style container field for non-visual components; it is Nothing until something
    ''' assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, these fields let Handles clauses bind event handlers, and assigning a new
    ''' control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents flowEscolas As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents lblTitulo1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel37 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel50 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhePro As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel46 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe3C As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel38 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe1C As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel44 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe2C As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel48 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalheSec As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlCabecalho As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents AspPageBoxDetalheAno As Gizmox.WebGUI.Forms.Hosts.AspPageBox

    ''' <summary>
    ''' Private runtime state, separate from the designer controls above; the reference fields start
    ''' as Nothing until assigned.
    ''' </summary>
    Private dtSource As DashBoardSupervisor
    Private userName As String
    ''' <summary>
    ''' One field per indicator control type, so each is held by its own reference rather than found
    ''' by searching the panels.
    ''' </summary>
    Private ctrlEstrangeiros As Estrangeiros
    Private ctrlRepetentes As Repetentes
    Private ctrlASE As ASE
    Private ctrlNEE As NEE
    Private ctrlApoio As EmApoio
    Private ctrlDL54 As DL54
    Private ctrlFaltasDisciplinares As FaltasDisciplinares
    Private ctrlComportamentos As RegistosComportamento

    ''' <summary>
    ''' An Integer field, so it reads 0 until first assigned, which cannot be told apart from a
    ''' stored 0.
    ''' </summary>
    Private lastClicked As Integer
End Class
