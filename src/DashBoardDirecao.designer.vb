Partial Class DashBoardDirecao
    Inherits Gizmox.WebGUI.Forms.UserControl

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PAGroups = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel43 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel41 = New Gizmox.WebGUI.Forms.Panel()
        Me.PATurmas = New Gizmox.WebGUI.Forms.Panel()
        Me.CheckTurmas = New Gizmox.WebGUI.Forms.Panel()
        Me.PACkbTurmas = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel21 = New Gizmox.WebGUI.Forms.Panel()
        Me.btApply = New Gizmox.WebGUI.Forms.Panel()
        Me.Label32 = New Gizmox.WebGUI.Forms.Label()
        Me.PACtrlTurmas = New Gizmox.WebGUI.Forms.Panel()
        Me.flowCabecalho = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.Label38 = New Gizmox.WebGUI.Forms.Label()
        Me.Label43 = New Gizmox.WebGUI.Forms.Label()
        Me.Label41 = New Gizmox.WebGUI.Forms.Label()
        Me.Label37 = New Gizmox.WebGUI.Forms.Label()
        Me.Label46 = New Gizmox.WebGUI.Forms.Label()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.Label17 = New Gizmox.WebGUI.Forms.Label()
        Me.Label23 = New Gizmox.WebGUI.Forms.Label()
        Me.Label25 = New Gizmox.WebGUI.Forms.Label()
        Me.Label27 = New Gizmox.WebGUI.Forms.Label()
        Me.Label29 = New Gizmox.WebGUI.Forms.Label()
        Me.lblH = New Gizmox.WebGUI.Forms.Panel()
        Me.lblM = New Gizmox.WebGUI.Forms.Panel()
        Me.Label34 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel42 = New Gizmox.WebGUI.Forms.Panel()
        Me.btTurmas = New Gizmox.WebGUI.Forms.Panel()
        Me.Label54 = New Gizmox.WebGUI.Forms.Label()
        Me.PAAteHoje = New Gizmox.WebGUI.Forms.Panel()
        Me.PAContentAteHoje = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalheFaltas = New Gizmox.WebGUI.Forms.Panel()
        Me.aspAtividadesRealizadasPAA = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.aspCumprimentoAulasPrevistas = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.aspFaltasPorTempoDoDia = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.aspFaltasPorDiaDaSemana = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.aspFaltasPorGenero = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel24 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel34 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNFaltasDisciplinares = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheDisciplinares = New Gizmox.WebGUI.Forms.Panel()
        Me.Label21 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel28 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel36 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNRegistosComportamento = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheComportamentos = New Gizmox.WebGUI.Forms.Panel()
        Me.Label36 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel30 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNAcoesDisciplinares = New Gizmox.WebGUI.Forms.Label()
        Me.Label40 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel31 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNFaltas = New Gizmox.WebGUI.Forms.Label()
        Me.Label42 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel32 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNSumariosEmFalta = New Gizmox.WebGUI.Forms.Label()
        Me.Label44 = New Gizmox.WebGUI.Forms.Label()
        Me.PATituloAteHoje = New Gizmox.WebGUI.Forms.Panel()
        Me.Label45 = New Gizmox.WebGUI.Forms.Label()
        Me.PAUnidadeOrganica = New Gizmox.WebGUI.Forms.Panel()
        Me.PAContentUnidadeOrganica = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel35 = New Gizmox.WebGUI.Forms.Panel()
        Me.flowEscolas = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.pnlCabecalho = New Gizmox.WebGUI.Forms.Panel()
        Me.lblTitulo12 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo11 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo10 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo9 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo8 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo7 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo6 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo5 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo4 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo3 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo2 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo1 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel37 = New Gizmox.WebGUI.Forms.Panel()
        Me.AspPageBoxDetalheAno = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel22 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel50 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNProfissional = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalhePro = New Gizmox.WebGUI.Forms.Panel()
        Me.Label35 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel11 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel46 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblN3Ciclo = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalhe3C = New Gizmox.WebGUI.Forms.Panel()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel12 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNEscolas = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel13 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel38 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblN1Ciclo = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalhe1C = New Gizmox.WebGUI.Forms.Panel()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel14 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel44 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblN2Ciclo = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalhe2C = New Gizmox.WebGUI.Forms.Panel()
        Me.Label15 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel15 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNVocacional = New Gizmox.WebGUI.Forms.Label()
        Me.Label19 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel16 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNTurmas = New Gizmox.WebGUI.Forms.Label()
        Me.Label22 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel17 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel48 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNSecundario = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheSec = New Gizmox.WebGUI.Forms.Panel()
        Me.Label24 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel18 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNDocentes = New Gizmox.WebGUI.Forms.Label()
        Me.Label26 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel19 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNPre = New Gizmox.WebGUI.Forms.Label()
        Me.Label28 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel20 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNCurriculos = New Gizmox.WebGUI.Forms.Label()
        Me.Label30 = New Gizmox.WebGUI.Forms.Label()
        Me.PATituloUnidadeOrganica = New Gizmox.WebGUI.Forms.Panel()
        Me.Label31 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetailsCaract = New Gizmox.WebGUI.Forms.Panel()
        Me.PACaracterizacao = New Gizmox.WebGUI.Forms.Panel()
        Me.PAContentCaracterizacao = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel10 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNCEI = New Gizmox.WebGUI.Forms.Label()
        Me.Label20 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNAlunos = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel9 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNPLNM = New Gizmox.WebGUI.Forms.Label()
        Me.Label18 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel27 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNNEE = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheNEE = New Gizmox.WebGUI.Forms.Panel()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNRapazes = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel7 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel33 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNASEA = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheASE = New Gizmox.WebGUI.Forms.Panel()
        Me.Label14 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel25 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNRepetentes = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheRepetentes = New Gizmox.WebGUI.Forms.Panel()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel23 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNEstrangeiro = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalhe = New Gizmox.WebGUI.Forms.Panel()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel26 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNEmApoio = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheEmApoio = New Gizmox.WebGUI.Forms.Panel()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel8 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel29 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblDL54 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheDL54 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label16 = New Gizmox.WebGUI.Forms.Label()
        Me.PATituloCaracterizacao = New Gizmox.WebGUI.Forms.Panel()
        Me.lblTituloCaracterizacao = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.PAGroups.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.PATurmas.SuspendLayout()
        Me.CheckTurmas.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.flowCabecalho.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.PAAteHoje.SuspendLayout()
        Me.PAContentAteHoje.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.PATituloAteHoje.SuspendLayout()
        Me.PAUnidadeOrganica.SuspendLayout()
        Me.PAContentUnidadeOrganica.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.PATituloUnidadeOrganica.SuspendLayout()
        Me.PACaracterizacao.SuspendLayout()
        Me.PAContentCaracterizacao.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.PATituloCaracterizacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAGroups
        '
        Me.PAGroups.Controls.Add(Me.Panel43)
        Me.PAGroups.Controls.Add(Me.PAAteHoje)
        Me.PAGroups.Controls.Add(Me.PAUnidadeOrganica)
        Me.PAGroups.Controls.Add(Me.pnlDetailsCaract)
        Me.PAGroups.Controls.Add(Me.PACaracterizacao)
        Me.PAGroups.Location = New System.Drawing.Point(0, 0)
        Me.PAGroups.Name = "PAGroups"
        Me.PAGroups.Size = New System.Drawing.Size(979, 1045)
        Me.PAGroups.TabIndex = 0
        '
        'Panel43
        '
        Me.Panel43.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel43.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Panel43.Controls.Add(Me.Panel41)
        Me.Panel43.Controls.Add(Me.Panel42)
        Me.Panel43.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(0, 974)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(979, 432)
        Me.Panel43.TabIndex = 0
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.PATurmas)
        Me.Panel41.Controls.Add(Me.flowCabecalho)
        Me.Panel41.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel41.Location = New System.Drawing.Point(0, 25)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(977, 405)
        Me.Panel41.TabIndex = 0
        '
        'PATurmas
        '
        Me.PATurmas.AutoScroll = True
        Me.PATurmas.Controls.Add(Me.CheckTurmas)
        Me.PATurmas.Controls.Add(Me.PACtrlTurmas)
        Me.PATurmas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PATurmas.Location = New System.Drawing.Point(0, 30)
        Me.PATurmas.Name = "PATurmas"
        Me.PATurmas.Size = New System.Drawing.Size(977, 375)
        Me.PATurmas.TabIndex = 1
        '
        'CheckTurmas
        '
        Me.CheckTurmas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.CheckTurmas.BackColor = System.Drawing.Color.Black
        Me.CheckTurmas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.CheckTurmas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.CheckTurmas.Controls.Add(Me.PACkbTurmas)
        Me.CheckTurmas.Controls.Add(Me.Panel21)
        Me.CheckTurmas.Location = New System.Drawing.Point(690, 0)
        Me.CheckTurmas.Name = "CheckTurmas"
        Me.CheckTurmas.Size = New System.Drawing.Size(271, 405)
        Me.CheckTurmas.TabIndex = 1
        Me.CheckTurmas.Visible = False
        '
        'PACkbTurmas
        '
        Me.PACkbTurmas.AutoScroll = True
        Me.PACkbTurmas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PACkbTurmas.Location = New System.Drawing.Point(0, 25)
        Me.PACkbTurmas.Name = "PACkbTurmas"
        Me.PACkbTurmas.Size = New System.Drawing.Size(269, 378)
        Me.PACkbTurmas.TabIndex = 1
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Panel21.Controls.Add(Me.btApply)
        Me.Panel21.Controls.Add(Me.Label32)
        Me.Panel21.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 0)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(269, 25)
        Me.Panel21.TabIndex = 0
        '
        'btApply
        '
        Me.btApply.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.btApply.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.btApply.Location = New System.Drawing.Point(244, 0)
        Me.btApply.Name = "btApply"
        Me.btApply.Size = New System.Drawing.Size(25, 25)
        Me.btApply.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.White
        Me.Label32.Location = New System.Drawing.Point(0, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label32.Size = New System.Drawing.Size(167, 25)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Escolha de turmas..."
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PACtrlTurmas
        '
        Me.PACtrlTurmas.Location = New System.Drawing.Point(0, 0)
        Me.PACtrlTurmas.Name = "PACtrlTurmas"
        Me.PACtrlTurmas.Size = New System.Drawing.Size(960, 376)
        Me.PACtrlTurmas.TabIndex = 0
        '
        'flowCabecalho
        '
        Me.flowCabecalho.Controls.Add(Me.Label38)
        Me.flowCabecalho.Controls.Add(Me.Label43)
        Me.flowCabecalho.Controls.Add(Me.Label41)
        Me.flowCabecalho.Controls.Add(Me.Label37)
        Me.flowCabecalho.Controls.Add(Me.Label46)
        Me.flowCabecalho.Controls.Add(Me.Label13)
        Me.flowCabecalho.Controls.Add(Me.Label17)
        Me.flowCabecalho.Controls.Add(Me.Label23)
        Me.flowCabecalho.Controls.Add(Me.Label25)
        Me.flowCabecalho.Controls.Add(Me.Label27)
        Me.flowCabecalho.Controls.Add(Me.Label29)
        Me.flowCabecalho.Controls.Add(Me.lblH)
        Me.flowCabecalho.Controls.Add(Me.lblM)
        Me.flowCabecalho.Controls.Add(Me.Label34)
        Me.flowCabecalho.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flowCabecalho.FlowDirection = Gizmox.WebGUI.Forms.FlowDirection.RightToLeft
        Me.flowCabecalho.Location = New System.Drawing.Point(0, 0)
        Me.flowCabecalho.Name = "flowCabecalho"
        Me.flowCabecalho.Size = New System.Drawing.Size(977, 30)
        Me.flowCabecalho.TabIndex = 0
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.White
        Me.Label38.Location = New System.Drawing.Point(846, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(297, 30)
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "Sucesso e qualidade sucesso (%)"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.White
        Me.Label43.Location = New System.Drawing.Point(813, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(33, 30)
        Me.Label43.TabIndex = 1
        Me.Label43.Text = "A. Disc."
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.White
        Me.Label41.Location = New System.Drawing.Point(780, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(33, 30)
        Me.Label41.TabIndex = 1
        Me.Label41.Text = "FD"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.White
        Me.Label37.Location = New System.Drawing.Point(747, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(33, 30)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "Reg." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Comp."
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.White
        Me.Label46.Location = New System.Drawing.Point(484, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(263, 30)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "Absentismo"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(449, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 30)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "ASE B"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(414, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 30)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "ASE A"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(379, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 30)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "CEI"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(344, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(35, 30)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "NEE"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(309, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(35, 30)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "PLNM"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(274, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(35, 30)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Estrg."
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblH
        '
        Me.lblH.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblH.ForeColor = System.Drawing.Color.White
        Me.lblH.Location = New System.Drawing.Point(239, 0)
        Me.lblH.Name = "lblH"
        Me.lblH.Size = New System.Drawing.Size(35, 30)
        Me.lblH.TabIndex = 1
        Me.lblH.Text = "H"
        '
        'lblM
        '
        Me.lblM.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblM.ForeColor = System.Drawing.Color.White
        Me.lblM.Location = New System.Drawing.Point(204, 0)
        Me.lblM.Name = "lblM"
        Me.lblM.Size = New System.Drawing.Size(35, 30)
        Me.lblM.TabIndex = 1
        Me.lblM.Text = "M"
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.White
        Me.Label34.Location = New System.Drawing.Point(169, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(35, 30)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "Alunos"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel42
        '
        Me.Panel42.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Panel42.Controls.Add(Me.btTurmas)
        Me.Panel42.Controls.Add(Me.Label54)
        Me.Panel42.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(0, 0)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(977, 25)
        Me.Panel42.TabIndex = 0
        '
        'btTurmas
        '
        Me.btTurmas.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.btTurmas.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.btTurmas.Location = New System.Drawing.Point(947, 0)
        Me.btTurmas.Name = "btTurmas"
        Me.btTurmas.Size = New System.Drawing.Size(25, 25)
        Me.btTurmas.TabIndex = 2
        '
        'Label54
        '
        Me.Label54.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.White
        Me.Label54.Location = New System.Drawing.Point(0, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label54.Size = New System.Drawing.Size(284, 25)
        Me.Label54.TabIndex = 1
        Me.Label54.Text = "Turmas"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAAteHoje
        '
        Me.PAAteHoje.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.PAAteHoje.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PAAteHoje.Controls.Add(Me.PAContentAteHoje)
        Me.PAAteHoje.Controls.Add(Me.PATituloAteHoje)
        Me.PAAteHoje.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAAteHoje.Location = New System.Drawing.Point(0, 638)
        Me.PAAteHoje.Name = "PAAteHoje"
        Me.PAAteHoje.Size = New System.Drawing.Size(979, 336)
        Me.PAAteHoje.TabIndex = 0
        '
        'PAContentAteHoje
        '
        Me.PAContentAteHoje.Controls.Add(Me.pnlDetalheFaltas)
        Me.PAContentAteHoje.Controls.Add(Me.aspAtividadesRealizadasPAA)
        Me.PAContentAteHoje.Controls.Add(Me.aspCumprimentoAulasPrevistas)
        Me.PAContentAteHoje.Controls.Add(Me.aspFaltasPorTempoDoDia)
        Me.PAContentAteHoje.Controls.Add(Me.aspFaltasPorDiaDaSemana)
        Me.PAContentAteHoje.Controls.Add(Me.aspFaltasPorGenero)
        Me.PAContentAteHoje.Controls.Add(Me.Label9)
        Me.PAContentAteHoje.Controls.Add(Me.Label5)
        Me.PAContentAteHoje.Controls.Add(Me.Label2)
        Me.PAContentAteHoje.Controls.Add(Me.Panel24)
        Me.PAContentAteHoje.Controls.Add(Me.Panel28)
        Me.PAContentAteHoje.Controls.Add(Me.Panel30)
        Me.PAContentAteHoje.Controls.Add(Me.Panel31)
        Me.PAContentAteHoje.Controls.Add(Me.Panel32)
        Me.PAContentAteHoje.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PAContentAteHoje.Location = New System.Drawing.Point(0, 25)
        Me.PAContentAteHoje.Name = "PAContentAteHoje"
        Me.PAContentAteHoje.Size = New System.Drawing.Size(977, 254)
        Me.PAContentAteHoje.TabIndex = 0
        '
        'pnlDetalheFaltas
        '
        Me.pnlDetalheFaltas.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalheFaltas.BackColor = System.Drawing.Color.FromArgb(CType(CType(25, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.pnlDetalheFaltas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.pnlDetalheFaltas.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.pnlDetalheFaltas.Location = New System.Drawing.Point(14, 92)
        Me.pnlDetalheFaltas.Name = "pnlDetalheFaltas"
        Me.pnlDetalheFaltas.Size = New System.Drawing.Size(950, 202)
        Me.pnlDetalheFaltas.TabIndex = 4
        Me.pnlDetalheFaltas.Visible = False
        '
        'aspAtividadesRealizadasPAA
        '
        Me.aspAtividadesRealizadasPAA.BackColor = System.Drawing.Color.Black
        Me.aspAtividadesRealizadasPAA.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.aspAtividadesRealizadasPAA.Location = New System.Drawing.Point(783, 119)
        Me.aspAtividadesRealizadasPAA.Name = "aspAtividadesRealizadasPAA"
        Me.aspAtividadesRealizadasPAA.Path = Nothing
        Me.aspAtividadesRealizadasPAA.Size = New System.Drawing.Size(180, 175)
        Me.aspAtividadesRealizadasPAA.TabIndex = 3
        '
        'aspCumprimentoAulasPrevistas
        '
        Me.aspCumprimentoAulasPrevistas.BackColor = System.Drawing.Color.Black
        Me.aspCumprimentoAulasPrevistas.Location = New System.Drawing.Point(598, 119)
        Me.aspCumprimentoAulasPrevistas.Name = "aspCumprimentoAulasPrevistas"
        Me.aspCumprimentoAulasPrevistas.Path = Nothing
        Me.aspCumprimentoAulasPrevistas.Size = New System.Drawing.Size(180, 175)
        Me.aspCumprimentoAulasPrevistas.TabIndex = 3
        '
        'aspFaltasPorTempoDoDia
        '
        Me.aspFaltasPorTempoDoDia.BackColor = System.Drawing.Color.Black
        Me.aspFaltasPorTempoDoDia.Location = New System.Drawing.Point(384, 119)
        Me.aspFaltasPorTempoDoDia.Name = "aspFaltasPorTempoDoDia"
        Me.aspFaltasPorTempoDoDia.Path = Nothing
        Me.aspFaltasPorTempoDoDia.Size = New System.Drawing.Size(180, 175)
        Me.aspFaltasPorTempoDoDia.TabIndex = 3
        '
        'aspFaltasPorDiaDaSemana
        '
        Me.aspFaltasPorDiaDaSemana.BackColor = System.Drawing.Color.Black
        Me.aspFaltasPorDiaDaSemana.Location = New System.Drawing.Point(199, 119)
        Me.aspFaltasPorDiaDaSemana.Name = "aspFaltasPorDiaDaSemana"
        Me.aspFaltasPorDiaDaSemana.Path = Nothing
        Me.aspFaltasPorDiaDaSemana.Size = New System.Drawing.Size(180, 175)
        Me.aspFaltasPorDiaDaSemana.TabIndex = 3
        '
        'aspFaltasPorGenero
        '
        Me.aspFaltasPorGenero.BackColor = System.Drawing.Color.Black
        Me.aspFaltasPorGenero.Location = New System.Drawing.Point(14, 119)
        Me.aspFaltasPorGenero.Name = "aspFaltasPorGenero"
        Me.aspFaltasPorGenero.Path = Nothing
        Me.aspFaltasPorGenero.Size = New System.Drawing.Size(180, 175)
        Me.aspFaltasPorGenero.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(14, 97)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(550, 17)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Absentismo..."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(598, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 17)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Docentes"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(14, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Alunos"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.Panel34)
        Me.Panel24.Controls.Add(Me.Label21)
        Me.Panel24.Location = New System.Drawing.Point(14, 32)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(180, 60)
        Me.Panel24.TabIndex = 1
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.Panel34.Controls.Add(Me.lblNFaltasDisciplinares)
        Me.Panel34.Controls.Add(Me.pnlDetalheDisciplinares)
        Me.Panel34.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel34.Location = New System.Drawing.Point(0, 30)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(180, 30)
        Me.Panel34.TabIndex = 2
        '
        'lblNFaltasDisciplinares
        '
        Me.lblNFaltasDisciplinares.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.lblNFaltasDisciplinares.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNFaltasDisciplinares.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFaltasDisciplinares.ForeColor = System.Drawing.Color.White
        Me.lblNFaltasDisciplinares.Location = New System.Drawing.Point(0, 0)
        Me.lblNFaltasDisciplinares.Name = "lblNFaltasDisciplinares"
        Me.lblNFaltasDisciplinares.Size = New System.Drawing.Size(167, 30)
        Me.lblNFaltasDisciplinares.TabIndex = 1
        Me.lblNFaltasDisciplinares.Text = "N.º"
        Me.lblNFaltasDisciplinares.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheDisciplinares
        '
        Me.pnlDetalheDisciplinares.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.pnlDetalheDisciplinares.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheDisciplinares.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheDisciplinares.Location = New System.Drawing.Point(167, 0)
        Me.pnlDetalheDisciplinares.Name = "pnlDetalheDisciplinares"
        Me.pnlDetalheDisciplinares.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheDisciplinares.TabIndex = 2
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(37, Byte), Integer))
        Me.Label21.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(180, 30)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Faltas disciplinares"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.Panel36)
        Me.Panel28.Controls.Add(Me.Label36)
        Me.Panel28.Location = New System.Drawing.Point(199, 32)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(180, 60)
        Me.Panel28.TabIndex = 1
        '
        'Panel36
        '
        Me.Panel36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.Panel36.Controls.Add(Me.lblNRegistosComportamento)
        Me.Panel36.Controls.Add(Me.pnlDetalheComportamentos)
        Me.Panel36.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.Panel36.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel36.Location = New System.Drawing.Point(0, 30)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(180, 30)
        Me.Panel36.TabIndex = 2
        '
        'lblNRegistosComportamento
        '
        Me.lblNRegistosComportamento.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.lblNRegistosComportamento.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNRegistosComportamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRegistosComportamento.ForeColor = System.Drawing.Color.White
        Me.lblNRegistosComportamento.Location = New System.Drawing.Point(0, 0)
        Me.lblNRegistosComportamento.Name = "lblNRegistosComportamento"
        Me.lblNRegistosComportamento.Size = New System.Drawing.Size(167, 30)
        Me.lblNRegistosComportamento.TabIndex = 1
        Me.lblNRegistosComportamento.Text = "N.º"
        Me.lblNRegistosComportamento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheComportamentos
        '
        Me.pnlDetalheComportamentos.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.pnlDetalheComportamentos.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheComportamentos.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheComportamentos.Location = New System.Drawing.Point(167, 0)
        Me.pnlDetalheComportamentos.Name = "pnlDetalheComportamentos"
        Me.pnlDetalheComportamentos.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheComportamentos.TabIndex = 2
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.Label36.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.White
        Me.Label36.Location = New System.Drawing.Point(0, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(180, 30)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Registos comportamento"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.lblNAcoesDisciplinares)
        Me.Panel30.Controls.Add(Me.Label40)
        Me.Panel30.Location = New System.Drawing.Point(384, 32)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(180, 60)
        Me.Panel30.TabIndex = 1
        '
        'lblNAcoesDisciplinares
        '
        Me.lblNAcoesDisciplinares.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblNAcoesDisciplinares.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNAcoesDisciplinares.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAcoesDisciplinares.ForeColor = System.Drawing.Color.White
        Me.lblNAcoesDisciplinares.Location = New System.Drawing.Point(0, 35)
        Me.lblNAcoesDisciplinares.Name = "lblNAcoesDisciplinares"
        Me.lblNAcoesDisciplinares.Size = New System.Drawing.Size(86, 35)
        Me.lblNAcoesDisciplinares.TabIndex = 1
        Me.lblNAcoesDisciplinares.Text = "N.º"
        Me.lblNAcoesDisciplinares.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.Label40.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.White
        Me.Label40.Location = New System.Drawing.Point(0, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(180, 30)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "Ações disciplinares"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.lblNFaltas)
        Me.Panel31.Controls.Add(Me.Label42)
        Me.Panel31.Location = New System.Drawing.Point(783, 32)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(180, 60)
        Me.Panel31.TabIndex = 1
        '
        'lblNFaltas
        '
        Me.lblNFaltas.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.lblNFaltas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNFaltas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFaltas.ForeColor = System.Drawing.Color.White
        Me.lblNFaltas.Location = New System.Drawing.Point(0, 35)
        Me.lblNFaltas.Name = "lblNFaltas"
        Me.lblNFaltas.Size = New System.Drawing.Size(86, 35)
        Me.lblNFaltas.TabIndex = 1
        Me.lblNFaltas.Text = "N.º"
        Me.lblNFaltas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label42.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.White
        Me.Label42.Location = New System.Drawing.Point(0, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(180, 30)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Faltas"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.lblNSumariosEmFalta)
        Me.Panel32.Controls.Add(Me.Label44)
        Me.Panel32.Location = New System.Drawing.Point(598, 32)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(180, 60)
        Me.Panel32.TabIndex = 1
        '
        'lblNSumariosEmFalta
        '
        Me.lblNSumariosEmFalta.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblNSumariosEmFalta.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNSumariosEmFalta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSumariosEmFalta.ForeColor = System.Drawing.Color.White
        Me.lblNSumariosEmFalta.Location = New System.Drawing.Point(0, 30)
        Me.lblNSumariosEmFalta.Name = "lblNSumariosEmFalta"
        Me.lblNSumariosEmFalta.Size = New System.Drawing.Size(180, 30)
        Me.lblNSumariosEmFalta.TabIndex = 1
        Me.lblNSumariosEmFalta.Text = "N.º"
        Me.lblNSumariosEmFalta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(18, Byte), Integer))
        Me.Label44.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.White
        Me.Label44.Location = New System.Drawing.Point(0, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(150, 30)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "Sumários em falta"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PATituloAteHoje
        '
        Me.PATituloAteHoje.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.PATituloAteHoje.Controls.Add(Me.Label45)
        Me.PATituloAteHoje.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PATituloAteHoje.Location = New System.Drawing.Point(0, 0)
        Me.PATituloAteHoje.Name = "PATituloAteHoje"
        Me.PATituloAteHoje.Size = New System.Drawing.Size(977, 25)
        Me.PATituloAteHoje.TabIndex = 0
        '
        'Label45
        '
        Me.Label45.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.White
        Me.Label45.Location = New System.Drawing.Point(0, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label45.Size = New System.Drawing.Size(284, 25)
        Me.Label45.TabIndex = 1
        Me.Label45.Text = "Até hoje..."
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAUnidadeOrganica
        '
        Me.PAUnidadeOrganica.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.PAUnidadeOrganica.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PAUnidadeOrganica.Controls.Add(Me.PAContentUnidadeOrganica)
        Me.PAUnidadeOrganica.Controls.Add(Me.PATituloUnidadeOrganica)
        Me.PAUnidadeOrganica.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAUnidadeOrganica.Location = New System.Drawing.Point(0, 369)
        Me.PAUnidadeOrganica.Name = "PAUnidadeOrganica"
        Me.PAUnidadeOrganica.Size = New System.Drawing.Size(979, 270)
        Me.PAUnidadeOrganica.TabIndex = 0
        '
        'PAContentUnidadeOrganica
        '
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel35)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel22)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel11)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel12)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel13)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel14)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel15)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel16)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel17)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel18)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel19)
        Me.PAContentUnidadeOrganica.Controls.Add(Me.Panel20)
        Me.PAContentUnidadeOrganica.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PAContentUnidadeOrganica.Location = New System.Drawing.Point(0, 25)
        Me.PAContentUnidadeOrganica.Name = "PAContentUnidadeOrganica"
        Me.PAContentUnidadeOrganica.Size = New System.Drawing.Size(977, 242)
        Me.PAContentUnidadeOrganica.TabIndex = 0
        '
        'Panel35
        '
        Me.Panel35.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Panel35.Controls.Add(Me.flowEscolas)
        Me.Panel35.Controls.Add(Me.pnlCabecalho)
        Me.Panel35.Controls.Add(Me.Panel37)
        Me.Panel35.Location = New System.Drawing.Point(16, 82)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(946, 150)
        Me.Panel35.TabIndex = 2
        '
        'flowEscolas
        '
        Me.flowEscolas.AutoScroll = True
        Me.flowEscolas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.flowEscolas.Location = New System.Drawing.Point(0, 42)
        Me.flowEscolas.Name = "flowEscolas"
        Me.flowEscolas.Size = New System.Drawing.Size(697, 125)
        Me.flowEscolas.TabIndex = 1
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo12)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo11)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo10)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo9)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo8)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo7)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo6)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo5)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo4)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo3)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo2)
        Me.pnlCabecalho.Controls.Add(Me.lblTitulo1)
        Me.pnlCabecalho.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlCabecalho.DockPadding.Left = 354
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Padding = New Gizmox.WebGUI.Forms.Padding(354, 0, 0, 0)
        Me.pnlCabecalho.Size = New System.Drawing.Size(697, 25)
        Me.pnlCabecalho.TabIndex = 3
        '
        'lblTitulo12
        '
        Me.lblTitulo12.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.lblTitulo12.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo12.ForeColor = System.Drawing.Color.White
        Me.lblTitulo12.Location = New System.Drawing.Point(1256, 0)
        Me.lblTitulo12.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo12.Name = "lblTitulo12"
        Me.lblTitulo12.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo12.TabIndex = 0
        Me.lblTitulo12.Text = "12.º Ano"
        Me.lblTitulo12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo11
        '
        Me.lblTitulo11.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.lblTitulo11.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo11.ForeColor = System.Drawing.Color.White
        Me.lblTitulo11.Location = New System.Drawing.Point(1174, 0)
        Me.lblTitulo11.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo11.Name = "lblTitulo11"
        Me.lblTitulo11.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo11.TabIndex = 0
        Me.lblTitulo11.Text = "11.º Ano"
        Me.lblTitulo11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo10
        '
        Me.lblTitulo10.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.lblTitulo10.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo10.ForeColor = System.Drawing.Color.White
        Me.lblTitulo10.Location = New System.Drawing.Point(1092, 0)
        Me.lblTitulo10.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo10.Name = "lblTitulo10"
        Me.lblTitulo10.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo10.TabIndex = 0
        Me.lblTitulo10.Text = "10.º Ano"
        Me.lblTitulo10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo9
        '
        Me.lblTitulo9.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTitulo9.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo9.ForeColor = System.Drawing.Color.White
        Me.lblTitulo9.Location = New System.Drawing.Point(1010, 0)
        Me.lblTitulo9.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo9.Name = "lblTitulo9"
        Me.lblTitulo9.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo9.TabIndex = 0
        Me.lblTitulo9.Text = "9.º Ano"
        Me.lblTitulo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo8
        '
        Me.lblTitulo8.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTitulo8.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo8.ForeColor = System.Drawing.Color.White
        Me.lblTitulo8.Location = New System.Drawing.Point(928, 0)
        Me.lblTitulo8.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo8.Name = "lblTitulo8"
        Me.lblTitulo8.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo8.TabIndex = 0
        Me.lblTitulo8.Text = "8.º Ano"
        Me.lblTitulo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo7
        '
        Me.lblTitulo7.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTitulo7.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo7.ForeColor = System.Drawing.Color.White
        Me.lblTitulo7.Location = New System.Drawing.Point(846, 0)
        Me.lblTitulo7.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo7.Name = "lblTitulo7"
        Me.lblTitulo7.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo7.TabIndex = 0
        Me.lblTitulo7.Text = "7.º Ano"
        Me.lblTitulo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo6
        '
        Me.lblTitulo6.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lblTitulo6.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo6.ForeColor = System.Drawing.Color.White
        Me.lblTitulo6.Location = New System.Drawing.Point(764, 0)
        Me.lblTitulo6.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo6.Name = "lblTitulo6"
        Me.lblTitulo6.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo6.TabIndex = 0
        Me.lblTitulo6.Text = "6.º Ano"
        Me.lblTitulo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo5
        '
        Me.lblTitulo5.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lblTitulo5.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo5.ForeColor = System.Drawing.Color.White
        Me.lblTitulo5.Location = New System.Drawing.Point(682, 0)
        Me.lblTitulo5.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo5.Name = "lblTitulo5"
        Me.lblTitulo5.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo5.TabIndex = 0
        Me.lblTitulo5.Text = "5.º Ano"
        Me.lblTitulo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo4
        '
        Me.lblTitulo4.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.lblTitulo4.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo4.ForeColor = System.Drawing.Color.White
        Me.lblTitulo4.Location = New System.Drawing.Point(600, 0)
        Me.lblTitulo4.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo4.Name = "lblTitulo4"
        Me.lblTitulo4.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo4.TabIndex = 0
        Me.lblTitulo4.Text = "4.º Ano"
        Me.lblTitulo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo3
        '
        Me.lblTitulo3.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.lblTitulo3.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo3.ForeColor = System.Drawing.Color.White
        Me.lblTitulo3.Location = New System.Drawing.Point(518, 0)
        Me.lblTitulo3.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo3.Name = "lblTitulo3"
        Me.lblTitulo3.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo3.TabIndex = 0
        Me.lblTitulo3.Text = "3.º Ano"
        Me.lblTitulo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo2
        '
        Me.lblTitulo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.lblTitulo2.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo2.ForeColor = System.Drawing.Color.White
        Me.lblTitulo2.Location = New System.Drawing.Point(436, 0)
        Me.lblTitulo2.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo2.Name = "lblTitulo2"
        Me.lblTitulo2.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo2.TabIndex = 0
        Me.lblTitulo2.Text = "2.º Ano"
        Me.lblTitulo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo1
        '
        Me.lblTitulo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.lblTitulo1.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo1.ForeColor = System.Drawing.Color.White
        Me.lblTitulo1.Location = New System.Drawing.Point(354, 0)
        Me.lblTitulo1.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo1.Name = "lblTitulo1"
        Me.lblTitulo1.Size = New System.Drawing.Size(85, 25)
        Me.lblTitulo1.TabIndex = 0
        Me.lblTitulo1.Text = "1.º Ano"
        Me.lblTitulo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.AspPageBoxDetalheAno)
        Me.Panel37.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Panel37.Location = New System.Drawing.Point(697, 0)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(175, 150)
        Me.Panel37.TabIndex = 2
        '
        'AspPageBoxDetalheAno
        '
        Me.AspPageBoxDetalheAno.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBoxDetalheAno.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBoxDetalheAno.Name = "AspPageBoxDetalheAno"
        Me.AspPageBoxDetalheAno.Path = Nothing
        Me.AspPageBoxDetalheAno.Size = New System.Drawing.Size(249, 150)
        Me.AspPageBoxDetalheAno.TabIndex = 0
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.Panel50)
        Me.Panel22.Controls.Add(Me.Label35)
        Me.Panel22.Location = New System.Drawing.Point(880, 10)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(82, 60)
        Me.Panel22.TabIndex = 1
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.lblNProfissional)
        Me.Panel50.Controls.Add(Me.pnlDetalhePro)
        Me.Panel50.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel50.Location = New System.Drawing.Point(0, 30)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(82, 30)
        Me.Panel50.TabIndex = 0
        '
        'lblNProfissional
        '
        Me.lblNProfissional.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.lblNProfissional.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNProfissional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNProfissional.ForeColor = System.Drawing.Color.White
        Me.lblNProfissional.Location = New System.Drawing.Point(0, 0)
        Me.lblNProfissional.Name = "lblNProfissional"
        Me.lblNProfissional.Size = New System.Drawing.Size(69, 30)
        Me.lblNProfissional.TabIndex = 1
        Me.lblNProfissional.Text = "N.º"
        Me.lblNProfissional.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalhePro
        '
        Me.pnlDetalhePro.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.pnlDetalhePro.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhePro.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalhePro.Location = New System.Drawing.Point(69, 0)
        Me.pnlDetalhePro.Name = "pnlDetalhePro"
        Me.pnlDetalhePro.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalhePro.TabIndex = 2
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.Label35.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.White
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(82, 30)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Profissional"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Panel46)
        Me.Panel11.Controls.Add(Me.Label3)
        Me.Panel11.Location = New System.Drawing.Point(625, 10)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(82, 60)
        Me.Panel11.TabIndex = 1
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.lblN3Ciclo)
        Me.Panel46.Controls.Add(Me.pnlDetalhe3C)
        Me.Panel46.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel46.Location = New System.Drawing.Point(0, 30)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(82, 30)
        Me.Panel46.TabIndex = 0
        '
        'lblN3Ciclo
        '
        Me.lblN3Ciclo.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lblN3Ciclo.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblN3Ciclo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblN3Ciclo.ForeColor = System.Drawing.Color.White
        Me.lblN3Ciclo.Location = New System.Drawing.Point(0, 0)
        Me.lblN3Ciclo.Name = "lblN3Ciclo"
        Me.lblN3Ciclo.Size = New System.Drawing.Size(69, 30)
        Me.lblN3Ciclo.TabIndex = 1
        Me.lblN3Ciclo.Text = "N.º"
        Me.lblN3Ciclo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalhe3C
        '
        Me.pnlDetalhe3C.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.pnlDetalhe3C.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe3C.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalhe3C.Location = New System.Drawing.Point(69, 0)
        Me.pnlDetalhe3C.Name = "pnlDetalhe3C"
        Me.pnlDetalhe3C.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalhe3C.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Label3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 30)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "3.º Ciclo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.lblNEscolas)
        Me.Panel12.Controls.Add(Me.Label7)
        Me.Panel12.Location = New System.Drawing.Point(16, 10)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(82, 60)
        Me.Panel12.TabIndex = 1
        '
        'lblNEscolas
        '
        Me.lblNEscolas.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.lblNEscolas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNEscolas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEscolas.ForeColor = System.Drawing.Color.White
        Me.lblNEscolas.Location = New System.Drawing.Point(0, 35)
        Me.lblNEscolas.Name = "lblNEscolas"
        Me.lblNEscolas.Size = New System.Drawing.Size(86, 35)
        Me.lblNEscolas.TabIndex = 1
        Me.lblNEscolas.Text = "N.º"
        Me.lblNEscolas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Label7.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 30)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Escolas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.Panel38)
        Me.Panel13.Controls.Add(Me.Label11)
        Me.Panel13.Location = New System.Drawing.Point(455, 10)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(82, 60)
        Me.Panel13.TabIndex = 1
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.lblN1Ciclo)
        Me.Panel38.Controls.Add(Me.pnlDetalhe1C)
        Me.Panel38.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel38.Location = New System.Drawing.Point(0, 30)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(82, 30)
        Me.Panel38.TabIndex = 0
        '
        'lblN1Ciclo
        '
        Me.lblN1Ciclo.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblN1Ciclo.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblN1Ciclo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblN1Ciclo.ForeColor = System.Drawing.Color.White
        Me.lblN1Ciclo.Location = New System.Drawing.Point(0, 0)
        Me.lblN1Ciclo.Name = "lblN1Ciclo"
        Me.lblN1Ciclo.Size = New System.Drawing.Size(69, 30)
        Me.lblN1Ciclo.TabIndex = 1
        Me.lblN1Ciclo.Text = "N.º"
        Me.lblN1Ciclo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalhe1C
        '
        Me.pnlDetalhe1C.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.pnlDetalhe1C.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe1C.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalhe1C.Location = New System.Drawing.Point(69, 0)
        Me.pnlDetalhe1C.Name = "pnlDetalhe1C"
        Me.pnlDetalhe1C.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalhe1C.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.Label11.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 30)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "1.º Ciclo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Panel44)
        Me.Panel14.Controls.Add(Me.Label15)
        Me.Panel14.Location = New System.Drawing.Point(540, 10)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(82, 60)
        Me.Panel14.TabIndex = 1
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.lblN2Ciclo)
        Me.Panel44.Controls.Add(Me.pnlDetalhe2C)
        Me.Panel44.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel44.Location = New System.Drawing.Point(0, 30)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(82, 30)
        Me.Panel44.TabIndex = 0
        '
        'lblN2Ciclo
        '
        Me.lblN2Ciclo.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.lblN2Ciclo.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblN2Ciclo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblN2Ciclo.ForeColor = System.Drawing.Color.White
        Me.lblN2Ciclo.Location = New System.Drawing.Point(0, 0)
        Me.lblN2Ciclo.Name = "lblN2Ciclo"
        Me.lblN2Ciclo.Size = New System.Drawing.Size(69, 30)
        Me.lblN2Ciclo.TabIndex = 1
        Me.lblN2Ciclo.Text = "N.º"
        Me.lblN2Ciclo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalhe2C
        '
        Me.pnlDetalhe2C.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.pnlDetalhe2C.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe2C.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalhe2C.Location = New System.Drawing.Point(69, 0)
        Me.pnlDetalhe2C.Name = "pnlDetalhe2C"
        Me.pnlDetalhe2C.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalhe2C.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.Label15.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(82, 30)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "2.º Ciclo"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.lblNVocacional)
        Me.Panel15.Controls.Add(Me.Label19)
        Me.Panel15.Location = New System.Drawing.Point(795, 10)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(82, 60)
        Me.Panel15.TabIndex = 1
        '
        'lblNVocacional
        '
        Me.lblNVocacional.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.lblNVocacional.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNVocacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNVocacional.ForeColor = System.Drawing.Color.White
        Me.lblNVocacional.Location = New System.Drawing.Point(0, 35)
        Me.lblNVocacional.Name = "lblNVocacional"
        Me.lblNVocacional.Size = New System.Drawing.Size(86, 35)
        Me.lblNVocacional.TabIndex = 1
        Me.lblNVocacional.Text = "N.º"
        Me.lblNVocacional.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Label19.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 30)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Voc/CEF"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.lblNTurmas)
        Me.Panel16.Controls.Add(Me.Label22)
        Me.Panel16.Location = New System.Drawing.Point(101, 10)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(82, 60)
        Me.Panel16.TabIndex = 1
        '
        'lblNTurmas
        '
        Me.lblNTurmas.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.lblNTurmas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNTurmas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNTurmas.ForeColor = System.Drawing.Color.White
        Me.lblNTurmas.Location = New System.Drawing.Point(0, 35)
        Me.lblNTurmas.Name = "lblNTurmas"
        Me.lblNTurmas.Size = New System.Drawing.Size(86, 35)
        Me.lblNTurmas.TabIndex = 1
        Me.lblNTurmas.Text = "N.º"
        Me.lblNTurmas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label22.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(82, 30)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Turmas"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Panel48)
        Me.Panel17.Controls.Add(Me.Label24)
        Me.Panel17.Location = New System.Drawing.Point(710, 10)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(82, 60)
        Me.Panel17.TabIndex = 1
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.lblNSecundario)
        Me.Panel48.Controls.Add(Me.pnlDetalheSec)
        Me.Panel48.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel48.Location = New System.Drawing.Point(0, 30)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(82, 30)
        Me.Panel48.TabIndex = 0
        '
        'lblNSecundario
        '
        Me.lblNSecundario.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblNSecundario.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNSecundario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSecundario.ForeColor = System.Drawing.Color.White
        Me.lblNSecundario.Location = New System.Drawing.Point(0, 0)
        Me.lblNSecundario.Name = "lblNSecundario"
        Me.lblNSecundario.Size = New System.Drawing.Size(69, 30)
        Me.lblNSecundario.TabIndex = 1
        Me.lblNSecundario.Text = "N.º"
        Me.lblNSecundario.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheSec
        '
        Me.pnlDetalheSec.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.pnlDetalheSec.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheSec.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheSec.Location = New System.Drawing.Point(69, 0)
        Me.pnlDetalheSec.Name = "pnlDetalheSec"
        Me.pnlDetalheSec.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheSec.TabIndex = 2
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.Label24.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(82, 30)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Secundário"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.lblNDocentes)
        Me.Panel18.Controls.Add(Me.Label26)
        Me.Panel18.Location = New System.Drawing.Point(186, 10)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(82, 60)
        Me.Panel18.TabIndex = 1
        '
        'lblNDocentes
        '
        Me.lblNDocentes.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(101, Byte), Integer))
        Me.lblNDocentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNDocentes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNDocentes.ForeColor = System.Drawing.Color.White
        Me.lblNDocentes.Location = New System.Drawing.Point(0, 35)
        Me.lblNDocentes.Name = "lblNDocentes"
        Me.lblNDocentes.Size = New System.Drawing.Size(86, 35)
        Me.lblNDocentes.TabIndex = 1
        Me.lblNDocentes.Text = "N.º"
        Me.lblNDocentes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.Label26.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(0, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(82, 30)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Docentes"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.lblNPre)
        Me.Panel19.Controls.Add(Me.Label28)
        Me.Panel19.Location = New System.Drawing.Point(370, 10)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(82, 60)
        Me.Panel19.TabIndex = 1
        '
        'lblNPre
        '
        Me.lblNPre.BackColor = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.lblNPre.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNPre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNPre.ForeColor = System.Drawing.Color.White
        Me.lblNPre.Location = New System.Drawing.Point(0, 35)
        Me.lblNPre.Name = "lblNPre"
        Me.lblNPre.Size = New System.Drawing.Size(86, 35)
        Me.lblNPre.TabIndex = 1
        Me.lblNPre.Text = "N.º"
        Me.lblNPre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Label28.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(82, 30)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Creche/Pré"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.lblNCurriculos)
        Me.Panel20.Controls.Add(Me.Label30)
        Me.Panel20.Location = New System.Drawing.Point(278, 10)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(82, 60)
        Me.Panel20.TabIndex = 1
        '
        'lblNCurriculos
        '
        Me.lblNCurriculos.BackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.lblNCurriculos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNCurriculos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNCurriculos.ForeColor = System.Drawing.Color.White
        Me.lblNCurriculos.Location = New System.Drawing.Point(0, 35)
        Me.lblNCurriculos.Name = "lblNCurriculos"
        Me.lblNCurriculos.Size = New System.Drawing.Size(86, 35)
        Me.lblNCurriculos.TabIndex = 1
        Me.lblNCurriculos.Text = "N.º"
        Me.lblNCurriculos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Label30.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(0, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(82, 30)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Currículos"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PATituloUnidadeOrganica
        '
        Me.PATituloUnidadeOrganica.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.PATituloUnidadeOrganica.Controls.Add(Me.Label31)
        Me.PATituloUnidadeOrganica.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PATituloUnidadeOrganica.Location = New System.Drawing.Point(0, 0)
        Me.PATituloUnidadeOrganica.Name = "PATituloUnidadeOrganica"
        Me.PATituloUnidadeOrganica.Size = New System.Drawing.Size(977, 25)
        Me.PATituloUnidadeOrganica.TabIndex = 0
        '
        'Label31
        '
        Me.Label31.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.White
        Me.Label31.Location = New System.Drawing.Point(0, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label31.Size = New System.Drawing.Size(284, 25)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "Unidade orgânica"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDetailsCaract
        '
        Me.pnlDetailsCaract.BackColor = System.Drawing.Color.Black
        Me.pnlDetailsCaract.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(1, 3, 1, 1)
        Me.pnlDetailsCaract.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlDetailsCaract.DockPadding.Bottom = 10
        Me.pnlDetailsCaract.DockPadding.Left = 22
        Me.pnlDetailsCaract.DockPadding.Top = 10
        Me.pnlDetailsCaract.Location = New System.Drawing.Point(0, 109)
        Me.pnlDetailsCaract.Name = "pnlDetailsCaract"
        Me.pnlDetailsCaract.Padding = New Gizmox.WebGUI.Forms.Padding(22, 10, 0, 10)
        Me.pnlDetailsCaract.Size = New System.Drawing.Size(979, 260)
        Me.pnlDetailsCaract.TabIndex = 1
        '
        'PACaracterizacao
        '
        Me.PACaracterizacao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.PACaracterizacao.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PACaracterizacao.Controls.Add(Me.PAContentCaracterizacao)
        Me.PACaracterizacao.Controls.Add(Me.PATituloCaracterizacao)
        Me.PACaracterizacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PACaracterizacao.Location = New System.Drawing.Point(0, 0)
        Me.PACaracterizacao.Name = "PACaracterizacao"
        Me.PACaracterizacao.Size = New System.Drawing.Size(979, 109)
        Me.PACaracterizacao.TabIndex = 0
        '
        'PAContentCaracterizacao
        '
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel10)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel1)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel9)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel2)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel3)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel7)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel4)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel6)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel5)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel8)
        Me.PAContentCaracterizacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PAContentCaracterizacao.Location = New System.Drawing.Point(0, 25)
        Me.PAContentCaracterizacao.Name = "PAContentCaracterizacao"
        Me.PAContentCaracterizacao.Size = New System.Drawing.Size(977, 82)
        Me.PAContentCaracterizacao.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lblNCEI)
        Me.Panel10.Controls.Add(Me.Label20)
        Me.Panel10.Location = New System.Drawing.Point(681, 10)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(86, 60)
        Me.Panel10.TabIndex = 1
        '
        'lblNCEI
        '
        Me.lblNCEI.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.lblNCEI.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNCEI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNCEI.ForeColor = System.Drawing.Color.White
        Me.lblNCEI.Location = New System.Drawing.Point(0, 35)
        Me.lblNCEI.Name = "lblNCEI"
        Me.lblNCEI.Size = New System.Drawing.Size(86, 23)
        Me.lblNCEI.TabIndex = 1
        Me.lblNCEI.Text = "N.º"
        Me.lblNCEI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.Label20.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 30)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "CEI"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblNAlunos)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(22, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(86, 60)
        Me.Panel1.TabIndex = 1
        '
        'lblNAlunos
        '
        Me.lblNAlunos.BackColor = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.lblNAlunos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNAlunos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAlunos.ForeColor = System.Drawing.Color.White
        Me.lblNAlunos.Location = New System.Drawing.Point(0, 35)
        Me.lblNAlunos.Name = "lblNAlunos"
        Me.lblNAlunos.Size = New System.Drawing.Size(86, 23)
        Me.lblNAlunos.TabIndex = 1
        Me.lblNAlunos.Text = "N.º"
        Me.lblNAlunos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Alunos"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.lblNPLNM)
        Me.Panel9.Controls.Add(Me.Label18)
        Me.Panel9.Location = New System.Drawing.Point(491, 10)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(86, 60)
        Me.Panel9.TabIndex = 1
        '
        'lblNPLNM
        '
        Me.lblNPLNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.lblNPLNM.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNPLNM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNPLNM.ForeColor = System.Drawing.Color.White
        Me.lblNPLNM.Location = New System.Drawing.Point(0, 35)
        Me.lblNPLNM.Name = "lblNPLNM"
        Me.lblNPLNM.Size = New System.Drawing.Size(86, 23)
        Me.lblNPLNM.TabIndex = 1
        Me.lblNPLNM.Text = "N.º"
        Me.lblNPLNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(41, Byte), Integer))
        Me.Label18.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(86, 30)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "PLNM"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel27)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Location = New System.Drawing.Point(592, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(86, 60)
        Me.Panel2.TabIndex = 1
        '
        'Panel27
        '
        Me.Panel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.Panel27.Controls.Add(Me.lblNNEE)
        Me.Panel27.Controls.Add(Me.pnlDetalheNEE)
        Me.Panel27.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel27.Location = New System.Drawing.Point(0, 30)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(86, 30)
        Me.Panel27.TabIndex = 2
        '
        'lblNNEE
        '
        Me.lblNNEE.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.lblNNEE.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNNEE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNNEE.ForeColor = System.Drawing.Color.White
        Me.lblNNEE.Location = New System.Drawing.Point(0, 0)
        Me.lblNNEE.Name = "lblNNEE"
        Me.lblNNEE.Size = New System.Drawing.Size(73, 30)
        Me.lblNNEE.TabIndex = 1
        Me.lblNNEE.Text = "N.º"
        Me.lblNNEE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheNEE
        '
        Me.pnlDetalheNEE.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.pnlDetalheNEE.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheNEE.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheNEE.Location = New System.Drawing.Point(73, 0)
        Me.pnlDetalheNEE.Name = "pnlDetalheNEE"
        Me.pnlDetalheNEE.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheNEE.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 30)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "NEE"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblNRapazes)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(111, 10)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(86, 60)
        Me.Panel3.TabIndex = 1
        '
        'lblNRapazes
        '
        Me.lblNRapazes.BackColor = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.lblNRapazes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNRapazes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRapazes.ForeColor = System.Drawing.Color.White
        Me.lblNRapazes.Location = New System.Drawing.Point(0, 35)
        Me.lblNRapazes.Name = "lblNRapazes"
        Me.lblNRapazes.Size = New System.Drawing.Size(86, 23)
        Me.lblNRapazes.TabIndex = 1
        Me.lblNRapazes.Text = "N.º"
        Me.lblNRapazes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(2, Byte), Integer), CType(CType(109, Byte), Integer))
        Me.Label6.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 30)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Rapazes"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Panel33)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Location = New System.Drawing.Point(873, 10)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(86, 60)
        Me.Panel7.TabIndex = 1
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.Panel33.Controls.Add(Me.lblNASEA)
        Me.Panel33.Controls.Add(Me.pnlDetalheASE)
        Me.Panel33.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel33.Location = New System.Drawing.Point(0, 30)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(86, 30)
        Me.Panel33.TabIndex = 2
        '
        'lblNASEA
        '
        Me.lblNASEA.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.lblNASEA.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNASEA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNASEA.ForeColor = System.Drawing.Color.White
        Me.lblNASEA.Location = New System.Drawing.Point(0, 0)
        Me.lblNASEA.Name = "lblNASEA"
        Me.lblNASEA.Size = New System.Drawing.Size(73, 30)
        Me.lblNASEA.TabIndex = 1
        Me.lblNASEA.Text = "N.º"
        Me.lblNASEA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheASE
        '
        Me.pnlDetalheASE.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheASE.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheASE.Location = New System.Drawing.Point(73, 0)
        Me.pnlDetalheASE.Name = "pnlDetalheASE"
        Me.pnlDetalheASE.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheASE.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Label14.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(86, 30)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "ASE"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel25)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Location = New System.Drawing.Point(212, 10)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(86, 60)
        Me.Panel4.TabIndex = 1
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.Panel25.Controls.Add(Me.lblNRepetentes)
        Me.Panel25.Controls.Add(Me.pnlDetalheRepetentes)
        Me.Panel25.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel25.Location = New System.Drawing.Point(0, 30)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(86, 30)
        Me.Panel25.TabIndex = 2
        '
        'lblNRepetentes
        '
        Me.lblNRepetentes.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.lblNRepetentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNRepetentes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRepetentes.ForeColor = System.Drawing.Color.White
        Me.lblNRepetentes.Location = New System.Drawing.Point(0, 0)
        Me.lblNRepetentes.Name = "lblNRepetentes"
        Me.lblNRepetentes.Size = New System.Drawing.Size(73, 30)
        Me.lblNRepetentes.TabIndex = 1
        Me.lblNRepetentes.Text = "N.º"
        Me.lblNRepetentes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheRepetentes
        '
        Me.pnlDetalheRepetentes.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.pnlDetalheRepetentes.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheRepetentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheRepetentes.Location = New System.Drawing.Point(73, 0)
        Me.pnlDetalheRepetentes.Name = "pnlDetalheRepetentes"
        Me.pnlDetalheRepetentes.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheRepetentes.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label8.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 30)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Repetentes"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Panel23)
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Location = New System.Drawing.Point(402, 10)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(86, 60)
        Me.Panel6.TabIndex = 1
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.Panel23.Controls.Add(Me.lblNEstrangeiro)
        Me.Panel23.Controls.Add(Me.pnlDetalhe)
        Me.Panel23.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel23.Location = New System.Drawing.Point(0, 30)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(86, 30)
        Me.Panel23.TabIndex = 2
        '
        'lblNEstrangeiro
        '
        Me.lblNEstrangeiro.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.lblNEstrangeiro.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNEstrangeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEstrangeiro.ForeColor = System.Drawing.Color.White
        Me.lblNEstrangeiro.Location = New System.Drawing.Point(0, 0)
        Me.lblNEstrangeiro.Name = "lblNEstrangeiro"
        Me.lblNEstrangeiro.Size = New System.Drawing.Size(76, 30)
        Me.lblNEstrangeiro.TabIndex = 1
        Me.lblNEstrangeiro.Text = "N.º"
        Me.lblNEstrangeiro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalhe
        '
        Me.pnlDetalhe.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.pnlDetalhe.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalhe.Location = New System.Drawing.Point(73, 0)
        Me.pnlDetalhe.Name = "pnlDetalhe"
        Me.pnlDetalhe.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalhe.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.Label12.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 30)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Estrangeiros"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel26)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Location = New System.Drawing.Point(301, 10)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(86, 60)
        Me.Panel5.TabIndex = 1
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.Panel26.Controls.Add(Me.lblNEmApoio)
        Me.Panel26.Controls.Add(Me.pnlDetalheEmApoio)
        Me.Panel26.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel26.Location = New System.Drawing.Point(0, 30)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(86, 30)
        Me.Panel26.TabIndex = 2
        '
        'lblNEmApoio
        '
        Me.lblNEmApoio.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.lblNEmApoio.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNEmApoio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEmApoio.ForeColor = System.Drawing.Color.White
        Me.lblNEmApoio.Location = New System.Drawing.Point(0, 0)
        Me.lblNEmApoio.Name = "lblNEmApoio"
        Me.lblNEmApoio.Size = New System.Drawing.Size(73, 30)
        Me.lblNEmApoio.TabIndex = 1
        Me.lblNEmApoio.Text = "N.º"
        Me.lblNEmApoio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheEmApoio
        '
        Me.pnlDetalheEmApoio.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.pnlDetalheEmApoio.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheEmApoio.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheEmApoio.Location = New System.Drawing.Point(73, 0)
        Me.pnlDetalheEmApoio.Name = "pnlDetalheEmApoio"
        Me.pnlDetalheEmApoio.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheEmApoio.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Label10.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 30)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Em apoio"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Panel29)
        Me.Panel8.Controls.Add(Me.Label16)
        Me.Panel8.Location = New System.Drawing.Point(777, 10)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(86, 60)
        Me.Panel8.TabIndex = 1
        '
        'Panel29
        '
        Me.Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.Panel29.Controls.Add(Me.lblDL54)
        Me.Panel29.Controls.Add(Me.pnlDetalheDL54)
        Me.Panel29.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel29.Location = New System.Drawing.Point(0, 30)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(86, 30)
        Me.Panel29.TabIndex = 2
        '
        'lblDL54
        '
        Me.lblDL54.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.lblDL54.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblDL54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDL54.ForeColor = System.Drawing.Color.White
        Me.lblDL54.Location = New System.Drawing.Point(0, 0)
        Me.lblDL54.Name = "lblDL54"
        Me.lblDL54.Size = New System.Drawing.Size(73, 30)
        Me.lblDL54.TabIndex = 1
        Me.lblDL54.Text = "N.º"
        Me.lblDL54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheDL54
        '
        Me.pnlDetalheDL54.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.pnlDetalheDL54.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheDL54.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheDL54.Location = New System.Drawing.Point(73, 0)
        Me.pnlDetalheDL54.Name = "pnlDetalheDL54"
        Me.pnlDetalheDL54.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheDL54.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.Label16.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(86, 30)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "DL 54"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PATituloCaracterizacao
        '
        Me.PATituloCaracterizacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.PATituloCaracterizacao.Controls.Add(Me.lblTituloCaracterizacao)
        Me.PATituloCaracterizacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PATituloCaracterizacao.Location = New System.Drawing.Point(0, 0)
        Me.PATituloCaracterizacao.Name = "PATituloCaracterizacao"
        Me.PATituloCaracterizacao.Size = New System.Drawing.Size(977, 25)
        Me.PATituloCaracterizacao.TabIndex = 0
        '
        'lblTituloCaracterizacao
        '
        Me.lblTituloCaracterizacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTituloCaracterizacao.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloCaracterizacao.ForeColor = System.Drawing.Color.White
        Me.lblTituloCaracterizacao.Location = New System.Drawing.Point(0, 0)
        Me.lblTituloCaracterizacao.Name = "lblTituloCaracterizacao"
        Me.lblTituloCaracterizacao.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.lblTituloCaracterizacao.Size = New System.Drawing.Size(284, 25)
        Me.lblTituloCaracterizacao.TabIndex = 1
        Me.lblTituloCaracterizacao.Text = "Caracterização da população escolar"
        Me.lblTituloCaracterizacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DashBoardDirecao
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.PAGroups)
        Me.Size = New System.Drawing.Size(1000, 470)
        Me.Text = "DashBoardDirecao"
        Me.PAGroups.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.PATurmas.ResumeLayout(False)
        Me.CheckTurmas.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.flowCabecalho.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.PAAteHoje.ResumeLayout(False)
        Me.PAContentAteHoje.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.PATituloAteHoje.ResumeLayout(False)
        Me.PAUnidadeOrganica.ResumeLayout(False)
        Me.PAContentUnidadeOrganica.ResumeLayout(False)
        Me.Panel35.ResumeLayout(False)
        Me.pnlCabecalho.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel50.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel46.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel44.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel48.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.PATituloUnidadeOrganica.ResumeLayout(False)
        Me.PACaracterizacao.ResumeLayout(False)
        Me.PAContentCaracterizacao.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.PATituloCaracterizacao.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
