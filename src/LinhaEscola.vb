''' <summary>
''' Shows one school row: the school name plus one group of the twelve title labels, with the rest
''' hidden. Each of the four Populate methods writes its arguments into one contiguous group of
''' labels (1–4, 5–6, 7–9 or 10–12) and sets every other title label's Visible to False. No method
''' sets Visible back to True, so a row works with a single call. A second call, say Populate1C then
''' Populate2C, leaves both groups hidden.
''' </summary>
Public Class LinhaEscola

    ''' <summary>
    ''' Writes ano1 to ano4 into labels 1 to 4 in order and leaves their visibility as it already
    ''' is.
    ''' </summary>
    Public Sub Populate1C(ByVal nomeEscola As String,
                          ByVal ano1 As String,
                          ByVal ano2 As String,
                          ByVal ano3 As String,
                          ByVal ano4 As String)
        lblNomeEscola.Text = nomeEscola
        lblTitulo1.Text = ano1
        lblTitulo2.Text = ano2
        lblTitulo3.Text = ano3
        lblTitulo4.Text = ano4

        ' Hides labels 5 to 12 so only the first four titles show beside the name.
        lblTitulo5.Visible = False
        lblTitulo6.Visible = False
        lblTitulo7.Visible = False
        lblTitulo8.Visible = False
        lblTitulo9.Visible = False
        lblTitulo10.Visible = False
        lblTitulo11.Visible = False
        lblTitulo12.Visible = False
    End Sub

    ''' <summary>
    ''' Fills labels 5 and 6 and hides the other ten, so two titles show.
    ''' </summary>
    Public Sub Populate2C(ByVal nomeEscola As String,
                          ByVal ano5 As String,
                          ByVal ano6 As String)
        lblNomeEscola.Text = nomeEscola
        lblTitulo1.Visible = False
        lblTitulo2.Visible = False
        lblTitulo3.Visible = False
        lblTitulo4.Visible = False
        lblTitulo5.Text = ano5
        lblTitulo6.Text = ano6
        lblTitulo7.Visible = False
        lblTitulo8.Visible = False
        lblTitulo9.Visible = False
        lblTitulo10.Visible = False
        lblTitulo11.Visible = False
        lblTitulo12.Visible = False
    End Sub

    ''' <summary>
    ''' Fills labels 7 to 9 and hides the other nine.
    ''' </summary>
    Public Sub Populate3C(ByVal nomeEscola As String,
                          ByVal ano7 As String,
                          ByVal ano8 As String,
                          ByVal ano9 As String)
        lblNomeEscola.Text = nomeEscola
        lblTitulo1.Visible = False
        lblTitulo2.Visible = False
        lblTitulo3.Visible = False
        lblTitulo4.Visible = False
        lblTitulo5.Visible = False
        lblTitulo6.Visible = False
        lblTitulo7.Text = ano7
        lblTitulo8.Text = ano8
        lblTitulo9.Text = ano9
        lblTitulo10.Visible = False
        lblTitulo11.Visible = False
        lblTitulo12.Visible = False
    End Sub

    ''' <summary>
    ''' Fills labels 10 to 12 and hides labels 1 to 9, leaving the text of the hidden labels
    ''' unchanged.
    ''' </summary>
    Public Sub PopulateSec(ByVal nomeEscola As String,
                          ByVal ano10 As String,
                          ByVal ano11 As String,
                          ByVal ano12 As String)
        lblNomeEscola.Text = nomeEscola
        lblTitulo1.Visible = False
        lblTitulo2.Visible = False
        lblTitulo3.Visible = False
        lblTitulo4.Visible = False
        lblTitulo5.Visible = False
        lblTitulo6.Visible = False
        lblTitulo7.Visible = False
        lblTitulo8.Visible = False
        lblTitulo9.Visible = False
        lblTitulo10.Text = ano10
        lblTitulo11.Text = ano11
        lblTitulo12.Text = ano12
    End Sub

End Class
