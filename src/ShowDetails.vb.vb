''' <summary>
''' Lists label/value pairs as stacked rows in a window sized to the row count.
''' </summary>
Public Class ShowDetails
    Public Sub Populate(lista As List(Of Tuple(Of String, String)))
        pnlLinhas.Controls.Clear()
        For x As Integer = lista.Count - 1 To 0 Step -1
            Dim elem = lista(x)
            Dim ctrl As New ctrlLinhaNac(elem.Item1, elem.Item2)
            ctrl.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
            pnlLinhas.Controls.Add(ctrl)
        Next
        ' For example, 3 rows give 37 + 75 = 112; from 7 rows on, the height is capped at 200.
        Me.Height = Math.Min(200, 37 + (lista.Count * 25))
    End Sub

    Private Sub lblClose_Click(sender As Object, e As EventArgs) Handles lblClose.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
