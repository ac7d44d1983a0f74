Public Class Box
    Public Sub New(legenda As String, valor As String, topColor As Drawing.Color, bottonColor As Drawing.Color,
                   Optional tooltipTop As String = "", Optional tooltipBottom As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Runs after InitializeComponent, which creates the labels; these values replace the
        ' designer's sample colours and texts.
        lblLegenda.BackColor = topColor
        lblValor.BackColor = bottonColor
        lblLegenda.Text = legenda
        lblValor.Text = valor

        ' Each label gets its own hint.
        ToolTip1.SetToolTip(lblLegenda, tooltipTop)
        ToolTip1.SetToolTip(lblValor, tooltipBottom)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
