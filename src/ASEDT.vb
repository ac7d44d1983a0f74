' Rebuilds a flow panel with one Box per dictionary entry, ordered by key, each made from the key
' and its value as a string.
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports System.Drawing

Public Class ASEDT

    Public Sub Populate(lista As Dictionary(Of String, Integer))
        ' Clearing first makes repeated calls replace the boxes rather than add to them.
        Me.flow.Controls.Clear()
        For Each pair In lista.OrderBy(Function(x) x.Key)
            Dim b As New Box(pair.Key,
                             CStr(pair.Value),
                             ColorTranslator.FromHtml("#433604"),
                             ColorTranslator.FromHtml("#655505"), "", "")
            b.Margin = New Padding(0, 0, 10, 10)
            Me.flow.Controls.Add(b)
        Next
    End Sub

End Class
