''' <summary>
''' Turns five dictionaries of integer counts into five donut charts and matching key/value detail
''' tables. Populate must run first: it rebuilds the detail lists and the chart series.
''' SimplePieChart stores each chart's data in the session under a fresh GUID, and the hosted graph
''' page picks it up through its query string. The positive and negative year charts take turns in
''' one place, and pnlSwitch flips which one is shown. The third detail button follows that same
''' visibility, so its table matches the chart on screen.
''' </summary>
Public Class RegistosComportamento

    ''' <summary>
    ''' These hold the rows for each detail table as key and count text, and the click handlers read
    ''' them. They are Nothing until Populate has run.
    ''' </summary>
    Dim lDetalhe1, lDetalhe2, lDetalhe31, lDetalhe32, lDetalhe4 As List(Of Tuple(Of String, String))

    Public Sub Populate(lRegistosComp_PN As Dictionary(Of String, Integer), lRegistosComp_Grau As Dictionary(Of Integer, Integer), lRegistosComp_Ano_Positivo As Dictionary(Of String, Integer),
                        lRegistosComp_Ano_Negativo As Dictionary(Of String, Integer), lRegistosComp_Periodo As Dictionary(Of String, Integer))
        'Mostrar Botões Detalhes
        lDetalhe1 = New List(Of Tuple(Of String, String))
        lDetalhe2 = New List(Of Tuple(Of String, String))
        lDetalhe31 = New List(Of Tuple(Of String, String))
        lDetalhe32 = New List(Of Tuple(Of String, String))
        lDetalhe4 = New List(Of Tuple(Of String, String))
        pnlDetalhe1.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe2.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe3.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe4.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe1.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)
        pnlDetalhe2.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)
        pnlDetalhe3.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)
        pnlDetalhe4.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)


        ' Each dictionary entry becomes its own series with one point named after its key, so each
        ' slice is labelled by its key. For example, {"A":3,"B":5} gives series "A" with 3 and
        ' series "B" with 5.
        Dim lGraf1, lGraf2, lGraf3, lGraf4, lGraf5 As New List(Of GraphCache.Info)
        ' Sorting by key gives the chart and the table the same order. The two year dictionaries
        ' below are not sorted and keep their enumeration order.
        For Each objReg In lRegistosComp_PN.OrderBy(Function(x) x.Key)
            lGraf1.Add(New GraphCache.Info With {.SerieName = objReg.Key, .DicValues = New Dictionary(Of String, Double) From {{objReg.Key, objReg.Value}}})
            lDetalhe1.Add(Tuple.Create(objReg.Key, objReg.Value.ToString()))
        Next
        For Each objReg In lRegistosComp_Grau.OrderBy(Function(x) x.Key)
            ' Integer keys are turned into strings for the series name, the point label and the
            ' table. For example, key 2 with count 7 gives "2" and "7".
            lGraf2.Add(New GraphCache.Info With {.SerieName = CStr(objReg.Key), .DicValues = New Dictionary(Of String, Double) From {{CStr(objReg.Key), objReg.Value}}})
            lDetalhe2.Add(Tuple.Create(objReg.Key.ToString(), objReg.Value.ToString()))
        Next
        For Each objReg In lRegistosComp_Ano_Positivo
            lGraf3.Add(New GraphCache.Info With {.SerieName = objReg.Key, .DicValues = New Dictionary(Of String, Double) From {{objReg.Key, objReg.Value}}})
            lDetalhe31.Add(Tuple.Create(objReg.Key, objReg.Value.ToString()))
        Next
        For Each objReg In lRegistosComp_Ano_Negativo
            lGraf5.Add(New GraphCache.Info With {.SerieName = objReg.Key, .DicValues = New Dictionary(Of String, Double) From {{objReg.Key, objReg.Value}}})
            lDetalhe32.Add(Tuple.Create(objReg.Key, objReg.Value.ToString()))
        Next
        For Each objReg In lRegistosComp_Periodo.OrderBy(Function(x) x.Key)
            lGraf4.Add(New GraphCache.Info With {.SerieName = objReg.Key, .DicValues = New Dictionary(Of String, Double) From {{objReg.Key, objReg.Value}}})
            lDetalhe4.Add(Tuple.Create(objReg.Key, objReg.Value.ToString()))
        Next

        ' lGraf4 holds the period data and goes to AspPageBox4, while lGraf5 holds the negative
        ' years and goes to AspPageBox5.
        SimplePieChart(AspPageBox1, lGraf1, "Tipologia")
        SimplePieChart(AspPageBox2, lGraf2, "Grau")
        SimplePieChart(AspPageBox3, lGraf3, "Ano (positivos)")
        SimplePieChart(AspPageBox5, lGraf5, "Ano (negativos)")
        SimplePieChart(AspPageBox4, lGraf4, "Período letivo")

        ' The positive year chart starts visible with the green toggle. The switch and the third
        ' detail button depend on AspPageBox3 and AspPageBox5 always being opposite.
        pnlSwitch.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.greenToggle)
        AspPageBox3.Visible = True
        AspPageBox5.Visible = False
    End Sub

    Private Sub SimplePieChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)
        ' A new GUID on each call means every chart gets a new session entry instead of replacing
        ' an earlier one.
        Dim gKey = Guid.NewGuid().ToString()
        SessionH.GrafSession(gKey) = New GraphCache()
        SessionH.GrafSession(gKey).DataSource = dtSource
        SessionH.GrafSession(gKey).Titutlo = titulo
        ' The chart size is read from the container at this moment, so a later resize shows only
        ' after Populate runs again.
        SessionH.GrafSession(gKey).GWidth = container.Width
        SessionH.GrafSession(gKey).GHeight = container.Height

        ' The page finds its data through ID_Graf, so the session entry has to be filled before
        ' Path is set.
        container.Path = "WebComponent/Graph/DonutGraphDTBlack.aspx?ID_Graf=" & gKey
        container.Update()
    End Sub

    Private Sub pnlSwitch_Click(sender As Object, e As EventArgs) Handles pnlSwitch.Click
        ' Flipping both boxes keeps exactly one year chart visible, as long as they started
        ' opposite.
        AspPageBox3.Visible = Not AspPageBox3.Visible
        AspPageBox5.Visible = Not AspPageBox5.Visible
        pnlSwitch.BackgroundImage = If(AspPageBox3.Visible, MyResources.GetIcon(MyResourcesIcons.greenToggle), MyResources.GetIcon(MyResourcesIcons.redToggle))
    End Sub

    Private Sub pnlDetalhe1_Click(sender As Object, e As EventArgs) Handles pnlDetalhe1.Click
        Dim frm As New ShowDetails
        frm.Populate(lDetalhe1)
        frm.Show()
    End Sub

    Private Sub pnlDetalhe2_Click(sender As Object, e As EventArgs) Handles pnlDetalhe2.Click
        Dim frm As New ShowDetails
        frm.Populate(lDetalhe2)
        frm.Show()
    End Sub

    Private Sub pnlDetalhe3_Click(sender As Object, e As EventArgs) Handles pnlDetalhe3.Click
        Dim frm As New ShowDetails
        ' This chooses the list that matches the visible year chart: positive when AspPageBox3 is
        ' shown, negative otherwise.
        If AspPageBox3.Visible Then
            frm.Populate(lDetalhe31)
        Else
            frm.Populate(lDetalhe32)
        End If
        frm.Show()
    End Sub

    Private Sub pnlDetalhe4_Click(sender As Object, e As EventArgs) Handles pnlDetalhe4.Click
        Dim frm As New ShowDetails
        frm.Populate(lDetalhe4)
        frm.Show()
    End Sub
End Class
