' Partial WebGUI user control that only holds per-instance state: its DashBoardProfessor data
' source and the user name.
Imports galnevex.Indicadores.SQL
Imports galnevex.Indicadores.Web.Componentes.Atividades
Imports galnevex.Proxy
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports System.Web

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DashBoardDocente
    Inherits Gizmox.WebGUI.Forms.UserControl

    ''' <summary>
    ''' This is Nothing until something assigns it.
    ''' </summary>
    Private dtSource As DashBoardProfessor

    ''' <summary>
    ''' Nome do utilizador loggado
    ''' </summary>
    ''' <remarks></remarks>
    Private userName As String

End Class
