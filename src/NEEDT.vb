Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms

Imports System.Web.HttpContext
Imports System.Web.Caching

Public Class NEEDT


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Non-reducers come first, then reducers; swapping the arguments swaps the labels.
    ''' </summary>
    Public Sub Populate(ByVal nRedutor As Integer, ByVal redutor As Integer)

        lblNRedutor.Text = nRedutor.ToString
        lblRedutor.Text = redutor.ToString
    End Sub

End Class
