''' <summary>
''' Clears the flow panel and refills it with one Box per dictionary entry, ordered by key, showing
''' each count as text.
''' </summary>
Public Class ASE


    Public Sub Populate(lista As Dictionary(Of String, Integer))
        flow.Controls.Clear()
        ' Sorting by key keeps the box order fixed whatever order the dictionary enumerates in.
        For Each x In lista.OrderBy(Function(qq) qq.Key)
            Dim box As New Box(x.Key, x.Value.ToString, System.Drawing.ColorTranslator.FromHtml("#433604"), System.Drawing.ColorTranslator.FromHtml("#655505"), "", "")
            box.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 10, 10)
            flow.Controls.Add(box)
        Next
    End Sub

End Class
