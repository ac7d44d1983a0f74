Public Class Estrangeiros

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the WebGUI Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region


    Public Sub Populate(dataSource As Dictionary(Of Integer, Integer))
        ' A new key on every call, so the page reads this call's graph data through ID_Graf.
        Dim Id_Session As String = Guid.NewGuid.ToString
        lblNumNacionalides.Text = "Número de nacionalidades: " & dataSource.Keys.Count

        Dim dic As New Dictionary(Of String, Double)
        For Each i In dataSource
            ' The names become the keys, so ids whose Nacionalidade names match add up in one entry.
            Dim nome As String = New InovarDal.DALMISI.Nacionalidade_Misi(i.Key).Nacionalidade
            If dic.ContainsKey(nome) Then dic(nome) += i.Value Else dic(nome) = i.Value
        Next

        Dim i_Info As New GraphCache.Info
        i_Info.DicValues = dic

        SessionH.GrafSession(Id_Session) = New GraphCache
        SessionH.GrafSession(Id_Session).DataSource = (From x In {i_Info}).ToList
        SessionH.GrafSession(Id_Session).Titutlo = ""
        SessionH.GrafSession(Id_Session).GWidth = AspPageBox1.Width
        SessionH.GrafSession(Id_Session).GHeight = AspPageBox1.Height

        AspPageBox1.Path = "WebComponent/Graph/TreeGraphBlack.aspx?ID_Graf=" & Id_Session

        ' Clearing first keeps repeated Populate calls from stacking old rows.
        pnlListaNacionalidades.Controls.Clear()

        ' Rows are added in ascending count order.
        For Each i In (From x In dic.OrderBy(Function(x) x.Value) Select x).ToList()

            Dim c As New ctrlLinhaNac(i.Key, i.Value)

            c.Dock = DockStyle.Top


            pnlListaNacionalidades.Controls.Add(c)

        Next
    End Sub


End Class
