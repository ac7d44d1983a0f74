Partial Class DashBoardDocente
    Inherits Gizmox.WebGUI.Forms.UserControl

    'Descrição: Método necessário para o suporte ao Designer - não modifique 
    'o conteúdo deste método com o editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PAGroups = New Gizmox.WebGUI.Forms.Panel
        Me.Panel43 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel41 = New Gizmox.WebGUI.Forms.Panel
        Me.PATurmas = New Gizmox.WebGUI.Forms.Panel
        Me.CheckTurmas = New Gizmox.WebGUI.Forms.Panel
        Me.PACkbTurmas = New Gizmox.WebGUI.Forms.Panel
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel
        Me.btApply = New Gizmox.WebGUI.Forms.Panel
        Me.Label39 = New Gizmox.WebGUI.Forms.Label
        Me.PACtrlTurmas = New Gizmox.WebGUI.Forms.Panel
        Me.flowCabecalho = New Gizmox.WebGUI.Forms.FlowLayoutPanel
        Me.Label40 = New Gizmox.WebGUI.Forms.Label
        Me.Label43 = New Gizmox.WebGUI.Forms.Label
        Me.Label42 = New Gizmox.WebGUI.Forms.Label
        Me.Label44 = New Gizmox.WebGUI.Forms.Label
        Me.Label46 = New Gizmox.WebGUI.Forms.Label
        Me.Label47 = New Gizmox.WebGUI.Forms.Label
        Me.Label48 = New Gizmox.WebGUI.Forms.Label
        Me.Label49 = New Gizmox.WebGUI.Forms.Label
        Me.Label50 = New Gizmox.WebGUI.Forms.Label
        Me.Label51 = New Gizmox.WebGUI.Forms.Label
        Me.Label52 = New Gizmox.WebGUI.Forms.Label
        Me.lblH = New Gizmox.WebGUI.Forms.Panel
        Me.lblM = New Gizmox.WebGUI.Forms.Panel
        Me.Label53 = New Gizmox.WebGUI.Forms.Label
        Me.Panel42 = New Gizmox.WebGUI.Forms.Panel
        Me.btTurmas = New Gizmox.WebGUI.Forms.Panel
        Me.Label54 = New Gizmox.WebGUI.Forms.Label
        Me.Panel21 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel19 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel12 = New Gizmox.WebGUI.Forms.Panel
        Me.Label38 = New Gizmox.WebGUI.Forms.Label
        Me.aspIndisciplina2 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.PAIndisciplinaAnterior = New Gizmox.WebGUI.Forms.Panel
        Me.indisciplina1p = New Gizmox.WebGUI.Forms.Panel
        Me.indisciplina2p = New Gizmox.WebGUI.Forms.Panel
        Me.indisciplina3p = New Gizmox.WebGUI.Forms.Panel
        Me.lbl1P3 = New Gizmox.WebGUI.Forms.Label
        Me.lbl2P3 = New Gizmox.WebGUI.Forms.Label
        Me.lbl3P3 = New Gizmox.WebGUI.Forms.Label
        Me.PAIndisciplinaAnterior2 = New Gizmox.WebGUI.Forms.Panel
        Me.indisciplina21p = New Gizmox.WebGUI.Forms.Panel
        Me.indisciplina22p = New Gizmox.WebGUI.Forms.Panel
        Me.indisciplina23p = New Gizmox.WebGUI.Forms.Panel
        Me.lbl1P6 = New Gizmox.WebGUI.Forms.Label
        Me.lbl2P6 = New Gizmox.WebGUI.Forms.Label
        Me.lbl3P6 = New Gizmox.WebGUI.Forms.Label
        Me.aspIndisciplina = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.Panel11 = New Gizmox.WebGUI.Forms.Panel
        Me.Label37 = New Gizmox.WebGUI.Forms.Label
        Me.aspOutrasFaltas = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.PAAbsentismoAnterior = New Gizmox.WebGUI.Forms.Panel
        Me.absentismo1p = New Gizmox.WebGUI.Forms.Panel
        Me.absentismo2p = New Gizmox.WebGUI.Forms.Panel
        Me.absentismo3p = New Gizmox.WebGUI.Forms.Panel
        Me.lbl1P2 = New Gizmox.WebGUI.Forms.Label
        Me.lbl2P2 = New Gizmox.WebGUI.Forms.Label
        Me.lbl3P2 = New Gizmox.WebGUI.Forms.Label
        Me.PAOutrasFaltasAnterior = New Gizmox.WebGUI.Forms.Panel
        Me.outrasFaltas1p = New Gizmox.WebGUI.Forms.Panel
        Me.outrasFaltas2p = New Gizmox.WebGUI.Forms.Panel
        Me.outrasFaltas3p = New Gizmox.WebGUI.Forms.Panel
        Me.lbl1P5 = New Gizmox.WebGUI.Forms.Label
        Me.lbl2P5 = New Gizmox.WebGUI.Forms.Label
        Me.lbl3P5 = New Gizmox.WebGUI.Forms.Label
        Me.aspAbsentismo = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.PAAbsentismo = New Gizmox.WebGUI.Forms.Panel
        Me.Label35 = New Gizmox.WebGUI.Forms.Label
        Me.aspQualidadeSucesso = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.PAQualidadeSucessoAnterior = New Gizmox.WebGUI.Forms.Panel
        Me.qualSucesso1p = New Gizmox.WebGUI.Forms.Panel
        Me.qualSucesso2p = New Gizmox.WebGUI.Forms.Panel
        Me.qualSucesso3p = New Gizmox.WebGUI.Forms.Panel
        Me.lbl1P4 = New Gizmox.WebGUI.Forms.Label
        Me.lbl2P4 = New Gizmox.WebGUI.Forms.Label
        Me.lbl3P4 = New Gizmox.WebGUI.Forms.Label
        Me.PASucessoAnterior = New Gizmox.WebGUI.Forms.Panel
        Me.lbl3P1 = New Gizmox.WebGUI.Forms.Label
        Me.lbl2P1 = New Gizmox.WebGUI.Forms.Label
        Me.lbl1P1 = New Gizmox.WebGUI.Forms.Label
        Me.sucesso3p = New Gizmox.WebGUI.Forms.Panel
        Me.sucesso2p = New Gizmox.WebGUI.Forms.Panel
        Me.sucesso1p = New Gizmox.WebGUI.Forms.Panel
        Me.aspSucesso = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.Panel14 = New Gizmox.WebGUI.Forms.Panel
        Me.Label3 = New Gizmox.WebGUI.Forms.Label
        Me.Label2 = New Gizmox.WebGUI.Forms.Label
        Me.Panel20 = New Gizmox.WebGUI.Forms.Panel
        Me.Label25 = New Gizmox.WebGUI.Forms.Label
        Me.PAAteHoje = New Gizmox.WebGUI.Forms.Panel
        Me.PAContentAteHoje = New Gizmox.WebGUI.Forms.Panel
        Me.aspAtividadesPAA = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.aspCumprimentoAulasPrevistas = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.Panel13 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNAtividades = New Gizmox.WebGUI.Forms.Label
        Me.Label11 = New Gizmox.WebGUI.Forms.Label
        Me.Panel24 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNFaltas = New Gizmox.WebGUI.Forms.Label
        Me.Label21 = New Gizmox.WebGUI.Forms.Label
        Me.Panel28 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNSumariosEmFalta = New Gizmox.WebGUI.Forms.Label
        Me.Label36 = New Gizmox.WebGUI.Forms.Label
        Me.PATituloAteHoje = New Gizmox.WebGUI.Forms.Panel
        Me.Label45 = New Gizmox.WebGUI.Forms.Label
        Me.PACaracterizacao = New Gizmox.WebGUI.Forms.Panel
        Me.PAContentCaracterizacao = New Gizmox.WebGUI.Forms.Panel
        Me.Panel17 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNEstrangeiros = New Gizmox.WebGUI.Forms.Label
        Me.Label56 = New Gizmox.WebGUI.Forms.Label
        Me.Panel15 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNAnos = New Gizmox.WebGUI.Forms.Label
        Me.Label13 = New Gizmox.WebGUI.Forms.Label
        Me.Panel16 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNTurmas = New Gizmox.WebGUI.Forms.Label
        Me.Label17 = New Gizmox.WebGUI.Forms.Label
        Me.Panel10 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNCEI = New Gizmox.WebGUI.Forms.Label
        Me.Label20 = New Gizmox.WebGUI.Forms.Label
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNCargos = New Gizmox.WebGUI.Forms.Label
        Me.Label8 = New Gizmox.WebGUI.Forms.Label
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNApoios = New Gizmox.WebGUI.Forms.Label
        Me.Label10 = New Gizmox.WebGUI.Forms.Label
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNAlunos = New Gizmox.WebGUI.Forms.Label
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.Panel9 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNPLNM = New Gizmox.WebGUI.Forms.Label
        Me.Label18 = New Gizmox.WebGUI.Forms.Label
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNNEE = New Gizmox.WebGUI.Forms.Label
        Me.Label4 = New Gizmox.WebGUI.Forms.Label
        Me.Panel8 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNASEB = New Gizmox.WebGUI.Forms.Label
        Me.Label16 = New Gizmox.WebGUI.Forms.Label
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNRapazes = New Gizmox.WebGUI.Forms.Label
        Me.Label6 = New Gizmox.WebGUI.Forms.Label
        Me.Panel7 = New Gizmox.WebGUI.Forms.Panel
        Me.lblNASEA = New Gizmox.WebGUI.Forms.Label
        Me.Label14 = New Gizmox.WebGUI.Forms.Label
        Me.PATituloCaracterizacao = New Gizmox.WebGUI.Forms.Panel
        Me.lblTituloCaracterizacao = New Gizmox.WebGUI.Forms.Label
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.PAGroups.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.PATurmas.SuspendLayout()
        Me.CheckTurmas.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.flowCabecalho.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.PAIndisciplinaAnterior.SuspendLayout()
        Me.PAIndisciplinaAnterior2.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.PAAbsentismoAnterior.SuspendLayout()
        Me.PAOutrasFaltasAnterior.SuspendLayout()
        Me.PAAbsentismo.SuspendLayout()
        Me.PAQualidadeSucessoAnterior.SuspendLayout()
        Me.PASucessoAnterior.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.PAAteHoje.SuspendLayout()
        Me.PAContentAteHoje.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.PATituloAteHoje.SuspendLayout()
        Me.PACaracterizacao.SuspendLayout()
        Me.PAContentCaracterizacao.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.PATituloCaracterizacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAGroups
        '
        Me.PAGroups.Controls.Add(Me.Panel43)
        Me.PAGroups.Controls.Add(Me.Panel21)
        Me.PAGroups.Controls.Add(Me.PAAteHoje)
        Me.PAGroups.Controls.Add(Me.PACaracterizacao)
        Me.PAGroups.Location = New System.Drawing.Point(0, 0)
        Me.PAGroups.Name = "PAGroups"
        Me.PAGroups.Size = New System.Drawing.Size(979, 1257)
        Me.PAGroups.TabIndex = 0
        '
        'Panel43
        '
        Me.Panel43.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel43.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Panel43.Controls.Add(Me.Panel41)
        Me.Panel43.Controls.Add(Me.Panel42)
        Me.Panel43.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(0, 790)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(979, 464)
        Me.Panel43.TabIndex = 0
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.PATurmas)
        Me.Panel41.Controls.Add(Me.flowCabecalho)
        Me.Panel41.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel41.Location = New System.Drawing.Point(0, 25)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(977, 437)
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
        Me.PATurmas.Size = New System.Drawing.Size(977, 407)
        Me.PATurmas.TabIndex = 1
        '
        'CheckTurmas
        '
        Me.CheckTurmas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.CheckTurmas.BackColor = System.Drawing.Color.Black
        Me.CheckTurmas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.CheckTurmas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.CheckTurmas.Controls.Add(Me.PACkbTurmas)
        Me.CheckTurmas.Controls.Add(Me.Panel6)
        Me.CheckTurmas.Location = New System.Drawing.Point(706, 0)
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
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Panel6.Controls.Add(Me.btApply)
        Me.Panel6.Controls.Add(Me.Label39)
        Me.Panel6.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(269, 25)
        Me.Panel6.TabIndex = 0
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
        'Label39
        '
        Me.Label39.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.White
        Me.Label39.Location = New System.Drawing.Point(0, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label39.Size = New System.Drawing.Size(167, 25)
        Me.Label39.TabIndex = 1
        Me.Label39.Text = "Escolha de turmas..."
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PACtrlTurmas
        '
        Me.PACtrlTurmas.Location = New System.Drawing.Point(0, 0)
        Me.PACtrlTurmas.Name = "PACtrlTurmas"
        Me.PACtrlTurmas.Size = New System.Drawing.Size(960, 398)
        Me.PACtrlTurmas.TabIndex = 0
        '
        'flowCabecalho
        '
        Me.flowCabecalho.Controls.Add(Me.Label40)
        Me.flowCabecalho.Controls.Add(Me.Label43)
        Me.flowCabecalho.Controls.Add(Me.Label42)
        Me.flowCabecalho.Controls.Add(Me.Label44)
        Me.flowCabecalho.Controls.Add(Me.Label46)
        Me.flowCabecalho.Controls.Add(Me.Label47)
        Me.flowCabecalho.Controls.Add(Me.Label48)
        Me.flowCabecalho.Controls.Add(Me.Label49)
        Me.flowCabecalho.Controls.Add(Me.Label50)
        Me.flowCabecalho.Controls.Add(Me.Label51)
        Me.flowCabecalho.Controls.Add(Me.Label52)
        Me.flowCabecalho.Controls.Add(Me.lblH)
        Me.flowCabecalho.Controls.Add(Me.lblM)
        Me.flowCabecalho.Controls.Add(Me.Label53)
        Me.flowCabecalho.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flowCabecalho.FlowDirection = Gizmox.WebGUI.Forms.FlowDirection.RightToLeft
        Me.flowCabecalho.Location = New System.Drawing.Point(0, 0)
        Me.flowCabecalho.Name = "flowCabecalho"
        Me.flowCabecalho.Size = New System.Drawing.Size(977, 30)
        Me.flowCabecalho.TabIndex = 0
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.White
        Me.Label40.Location = New System.Drawing.Point(811, 0)
        Me.Label40.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 35, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(262, 30)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = "Sucesso e qualidade sucesso"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.White
        Me.Label43.Location = New System.Drawing.Point(778, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(33, 30)
        Me.Label43.TabIndex = 1
        Me.Label43.Text = "A. Disc."
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.White
        Me.Label42.Location = New System.Drawing.Point(745, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(33, 30)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "FD"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.White
        Me.Label44.Location = New System.Drawing.Point(712, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(33, 30)
        Me.Label44.TabIndex = 1
        Me.Label44.Text = "Reg." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Comp."
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.White
        Me.Label46.Location = New System.Drawing.Point(449, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(263, 30)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "Absentismo"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.White
        Me.Label47.Location = New System.Drawing.Point(414, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(35, 30)
        Me.Label47.TabIndex = 1
        Me.Label47.Text = "ASE B"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.White
        Me.Label48.Location = New System.Drawing.Point(379, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(35, 30)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = "ASE A"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.White
        Me.Label49.Location = New System.Drawing.Point(344, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(35, 30)
        Me.Label49.TabIndex = 1
        Me.Label49.Text = "CEI"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.White
        Me.Label50.Location = New System.Drawing.Point(309, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(35, 30)
        Me.Label50.TabIndex = 1
        Me.Label50.Text = "NEE"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.White
        Me.Label51.Location = New System.Drawing.Point(274, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(35, 30)
        Me.Label51.TabIndex = 1
        Me.Label51.Text = "PLNM"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.White
        Me.Label52.Location = New System.Drawing.Point(239, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(35, 30)
        Me.Label52.TabIndex = 1
        Me.Label52.Text = "Estrg."
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblH
        '
        Me.lblH.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblH.ForeColor = System.Drawing.Color.White
        Me.lblH.Location = New System.Drawing.Point(204, 0)
        Me.lblH.Name = "lblH"
        Me.lblH.Size = New System.Drawing.Size(35, 30)
        Me.lblH.TabIndex = 1
        Me.lblH.Text = "H"
        '
        'lblM
        '
        Me.lblM.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblM.ForeColor = System.Drawing.Color.White
        Me.lblM.Location = New System.Drawing.Point(169, 0)
        Me.lblM.Name = "lblM"
        Me.lblM.Size = New System.Drawing.Size(35, 30)
        Me.lblM.TabIndex = 1
        Me.lblM.Text = "M"
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.White
        Me.Label53.Location = New System.Drawing.Point(134, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(35, 30)
        Me.Label53.TabIndex = 1
        Me.Label53.Text = "Alunos"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.btTurmas.Location = New System.Drawing.Point(952, 0)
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
        'Panel21
        '
        Me.Panel21.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel21.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Panel21.Controls.Add(Me.Panel19)
        Me.Panel21.Controls.Add(Me.Panel20)
        Me.Panel21.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 282)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(979, 508)
        Me.Panel21.TabIndex = 0
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.Panel12)
        Me.Panel19.Controls.Add(Me.Panel11)
        Me.Panel19.Controls.Add(Me.PAAbsentismo)
        Me.Panel19.Controls.Add(Me.Panel14)
        Me.Panel19.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel19.Location = New System.Drawing.Point(0, 25)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(977, 481)
        Me.Panel19.TabIndex = 0
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Label38)
        Me.Panel12.Controls.Add(Me.aspIndisciplina2)
        Me.Panel12.Controls.Add(Me.PAIndisciplinaAnterior)
        Me.Panel12.Controls.Add(Me.PAIndisciplinaAnterior2)
        Me.Panel12.Controls.Add(Me.aspIndisciplina)
        Me.Panel12.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 329)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(977, 152)
        Me.Panel12.TabIndex = 1
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.White
        Me.Label38.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label38.Location = New System.Drawing.Point(486, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(2, 152)
        Me.Label38.TabIndex = 2
        '
        'aspIndisciplina2
        '
        Me.aspIndisciplina2.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspIndisciplina2.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.aspIndisciplina2.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.aspIndisciplina2.Location = New System.Drawing.Point(489, 0)
        Me.aspIndisciplina2.Name = "aspIndisciplina2"
        Me.aspIndisciplina2.Path = CType(Nothing, String)
        Me.aspIndisciplina2.Size = New System.Drawing.Size(244, 152)
        Me.aspIndisciplina2.TabIndex = 0
        '
        'PAIndisciplinaAnterior
        '
        Me.PAIndisciplinaAnterior.Controls.Add(Me.indisciplina1p)
        Me.PAIndisciplinaAnterior.Controls.Add(Me.indisciplina2p)
        Me.PAIndisciplinaAnterior.Controls.Add(Me.indisciplina3p)
        Me.PAIndisciplinaAnterior.Controls.Add(Me.lbl1P3)
        Me.PAIndisciplinaAnterior.Controls.Add(Me.lbl2P3)
        Me.PAIndisciplinaAnterior.Controls.Add(Me.lbl3P3)
        Me.PAIndisciplinaAnterior.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.PAIndisciplinaAnterior.Location = New System.Drawing.Point(244, 0)
        Me.PAIndisciplinaAnterior.Name = "PAIndisciplinaAnterior"
        Me.PAIndisciplinaAnterior.Size = New System.Drawing.Size(242, 152)
        Me.PAIndisciplinaAnterior.TabIndex = 1
        '
        'indisciplina1p
        '
        Me.indisciplina1p.Location = New System.Drawing.Point(11, 35)
        Me.indisciplina1p.Name = "indisciplina1p"
        Me.indisciplina1p.Size = New System.Drawing.Size(70, 70)
        Me.indisciplina1p.TabIndex = 0
        '
        'indisciplina2p
        '
        Me.indisciplina2p.Location = New System.Drawing.Point(86, 35)
        Me.indisciplina2p.Name = "indisciplina2p"
        Me.indisciplina2p.Size = New System.Drawing.Size(70, 70)
        Me.indisciplina2p.TabIndex = 0
        '
        'indisciplina3p
        '
        Me.indisciplina3p.Location = New System.Drawing.Point(161, 35)
        Me.indisciplina3p.Name = "indisciplina3p"
        Me.indisciplina3p.Size = New System.Drawing.Size(70, 70)
        Me.indisciplina3p.TabIndex = 0
        '
        'lbl1P3
        '
        Me.lbl1P3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1P3.ForeColor = System.Drawing.Color.White
        Me.lbl1P3.Location = New System.Drawing.Point(11, 105)
        Me.lbl1P3.Name = "lbl1P3"
        Me.lbl1P3.Size = New System.Drawing.Size(70, 23)
        Me.lbl1P3.TabIndex = 1
        Me.lbl1P3.Text = "1.º P"
        Me.lbl1P3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2P3
        '
        Me.lbl2P3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2P3.ForeColor = System.Drawing.Color.White
        Me.lbl2P3.Location = New System.Drawing.Point(86, 105)
        Me.lbl2P3.Name = "lbl2P3"
        Me.lbl2P3.Size = New System.Drawing.Size(70, 23)
        Me.lbl2P3.TabIndex = 1
        Me.lbl2P3.Text = "2.º P"
        Me.lbl2P3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl3P3
        '
        Me.lbl3P3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3P3.ForeColor = System.Drawing.Color.White
        Me.lbl3P3.Location = New System.Drawing.Point(161, 105)
        Me.lbl3P3.Name = "lbl3P3"
        Me.lbl3P3.Size = New System.Drawing.Size(70, 23)
        Me.lbl3P3.TabIndex = 1
        Me.lbl3P3.Text = "3.º P"
        Me.lbl3P3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PAIndisciplinaAnterior2
        '
        Me.PAIndisciplinaAnterior2.Controls.Add(Me.indisciplina21p)
        Me.PAIndisciplinaAnterior2.Controls.Add(Me.indisciplina22p)
        Me.PAIndisciplinaAnterior2.Controls.Add(Me.indisciplina23p)
        Me.PAIndisciplinaAnterior2.Controls.Add(Me.lbl1P6)
        Me.PAIndisciplinaAnterior2.Controls.Add(Me.lbl2P6)
        Me.PAIndisciplinaAnterior2.Controls.Add(Me.lbl3P6)
        Me.PAIndisciplinaAnterior2.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.PAIndisciplinaAnterior2.Location = New System.Drawing.Point(733, 0)
        Me.PAIndisciplinaAnterior2.Name = "PAIndisciplinaAnterior2"
        Me.PAIndisciplinaAnterior2.Size = New System.Drawing.Size(242, 152)
        Me.PAIndisciplinaAnterior2.TabIndex = 1
        '
        'indisciplina21p
        '
        Me.indisciplina21p.Location = New System.Drawing.Point(11, 35)
        Me.indisciplina21p.Name = "indisciplina21p"
        Me.indisciplina21p.Size = New System.Drawing.Size(70, 70)
        Me.indisciplina21p.TabIndex = 0
        '
        'indisciplina22p
        '
        Me.indisciplina22p.Location = New System.Drawing.Point(86, 35)
        Me.indisciplina22p.Name = "indisciplina22p"
        Me.indisciplina22p.Size = New System.Drawing.Size(70, 70)
        Me.indisciplina22p.TabIndex = 0
        '
        'indisciplina23p
        '
        Me.indisciplina23p.Location = New System.Drawing.Point(161, 35)
        Me.indisciplina23p.Name = "indisciplina23p"
        Me.indisciplina23p.Size = New System.Drawing.Size(70, 70)
        Me.indisciplina23p.TabIndex = 0
        '
        'lbl1P6
        '
        Me.lbl1P6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1P6.ForeColor = System.Drawing.Color.White
        Me.lbl1P6.Location = New System.Drawing.Point(11, 105)
        Me.lbl1P6.Name = "lbl1P6"
        Me.lbl1P6.Size = New System.Drawing.Size(70, 23)
        Me.lbl1P6.TabIndex = 1
        Me.lbl1P6.Text = "1.º P"
        Me.lbl1P6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2P6
        '
        Me.lbl2P6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2P6.ForeColor = System.Drawing.Color.White
        Me.lbl2P6.Location = New System.Drawing.Point(86, 105)
        Me.lbl2P6.Name = "lbl2P6"
        Me.lbl2P6.Size = New System.Drawing.Size(70, 23)
        Me.lbl2P6.TabIndex = 1
        Me.lbl2P6.Text = "2.º P"
        Me.lbl2P6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl3P6
        '
        Me.lbl3P6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3P6.ForeColor = System.Drawing.Color.White
        Me.lbl3P6.Location = New System.Drawing.Point(161, 105)
        Me.lbl3P6.Name = "lbl3P6"
        Me.lbl3P6.Size = New System.Drawing.Size(70, 23)
        Me.lbl3P6.TabIndex = 1
        Me.lbl3P6.Text = "3.º P"
        Me.lbl3P6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'aspIndisciplina
        '
        Me.aspIndisciplina.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspIndisciplina.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.aspIndisciplina.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.aspIndisciplina.Location = New System.Drawing.Point(0, 0)
        Me.aspIndisciplina.Name = "aspIndisciplina"
        Me.aspIndisciplina.Path = CType(Nothing, String)
        Me.aspIndisciplina.Size = New System.Drawing.Size(244, 152)
        Me.aspIndisciplina.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Label37)
        Me.Panel11.Controls.Add(Me.aspOutrasFaltas)
        Me.Panel11.Controls.Add(Me.PAAbsentismoAnterior)
        Me.Panel11.Controls.Add(Me.PAOutrasFaltasAnterior)
        Me.Panel11.Controls.Add(Me.aspAbsentismo)
        Me.Panel11.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 179)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(977, 150)
        Me.Panel11.TabIndex = 1
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.White
        Me.Label37.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label37.Location = New System.Drawing.Point(486, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(2, 150)
        Me.Label37.TabIndex = 2
        '
        'aspOutrasFaltas
        '
        Me.aspOutrasFaltas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspOutrasFaltas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.aspOutrasFaltas.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.aspOutrasFaltas.Location = New System.Drawing.Point(489, 0)
        Me.aspOutrasFaltas.Name = "aspOutrasFaltas"
        Me.aspOutrasFaltas.Path = CType(Nothing, String)
        Me.aspOutrasFaltas.Size = New System.Drawing.Size(244, 150)
        Me.aspOutrasFaltas.TabIndex = 0
        '
        'PAAbsentismoAnterior
        '
        Me.PAAbsentismoAnterior.Controls.Add(Me.absentismo1p)
        Me.PAAbsentismoAnterior.Controls.Add(Me.absentismo2p)
        Me.PAAbsentismoAnterior.Controls.Add(Me.absentismo3p)
        Me.PAAbsentismoAnterior.Controls.Add(Me.lbl1P2)
        Me.PAAbsentismoAnterior.Controls.Add(Me.lbl2P2)
        Me.PAAbsentismoAnterior.Controls.Add(Me.lbl3P2)
        Me.PAAbsentismoAnterior.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.PAAbsentismoAnterior.Location = New System.Drawing.Point(244, 0)
        Me.PAAbsentismoAnterior.Name = "PAAbsentismoAnterior"
        Me.PAAbsentismoAnterior.Size = New System.Drawing.Size(242, 150)
        Me.PAAbsentismoAnterior.TabIndex = 1
        '
        'absentismo1p
        '
        Me.absentismo1p.Location = New System.Drawing.Point(11, 35)
        Me.absentismo1p.Name = "absentismo1p"
        Me.absentismo1p.Size = New System.Drawing.Size(70, 70)
        Me.absentismo1p.TabIndex = 0
        '
        'absentismo2p
        '
        Me.absentismo2p.Location = New System.Drawing.Point(86, 35)
        Me.absentismo2p.Name = "absentismo2p"
        Me.absentismo2p.Size = New System.Drawing.Size(70, 70)
        Me.absentismo2p.TabIndex = 0
        '
        'absentismo3p
        '
        Me.absentismo3p.Location = New System.Drawing.Point(161, 35)
        Me.absentismo3p.Name = "absentismo3p"
        Me.absentismo3p.Size = New System.Drawing.Size(70, 70)
        Me.absentismo3p.TabIndex = 0
        '
        'lbl1P2
        '
        Me.lbl1P2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1P2.ForeColor = System.Drawing.Color.White
        Me.lbl1P2.Location = New System.Drawing.Point(11, 105)
        Me.lbl1P2.Name = "lbl1P2"
        Me.lbl1P2.Size = New System.Drawing.Size(70, 23)
        Me.lbl1P2.TabIndex = 1
        Me.lbl1P2.Text = "1.º P"
        Me.lbl1P2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2P2
        '
        Me.lbl2P2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2P2.ForeColor = System.Drawing.Color.White
        Me.lbl2P2.Location = New System.Drawing.Point(86, 105)
        Me.lbl2P2.Name = "lbl2P2"
        Me.lbl2P2.Size = New System.Drawing.Size(70, 23)
        Me.lbl2P2.TabIndex = 1
        Me.lbl2P2.Text = "2.º P"
        Me.lbl2P2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl3P2
        '
        Me.lbl3P2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3P2.ForeColor = System.Drawing.Color.White
        Me.lbl3P2.Location = New System.Drawing.Point(161, 105)
        Me.lbl3P2.Name = "lbl3P2"
        Me.lbl3P2.Size = New System.Drawing.Size(70, 23)
        Me.lbl3P2.TabIndex = 1
        Me.lbl3P2.Text = "3.º P"
        Me.lbl3P2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PAOutrasFaltasAnterior
        '
        Me.PAOutrasFaltasAnterior.Controls.Add(Me.outrasFaltas1p)
        Me.PAOutrasFaltasAnterior.Controls.Add(Me.outrasFaltas2p)
        Me.PAOutrasFaltasAnterior.Controls.Add(Me.outrasFaltas3p)
        Me.PAOutrasFaltasAnterior.Controls.Add(Me.lbl1P5)
        Me.PAOutrasFaltasAnterior.Controls.Add(Me.lbl2P5)
        Me.PAOutrasFaltasAnterior.Controls.Add(Me.lbl3P5)
        Me.PAOutrasFaltasAnterior.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.PAOutrasFaltasAnterior.Location = New System.Drawing.Point(733, 0)
        Me.PAOutrasFaltasAnterior.Name = "PAOutrasFaltasAnterior"
        Me.PAOutrasFaltasAnterior.Size = New System.Drawing.Size(242, 150)
        Me.PAOutrasFaltasAnterior.TabIndex = 1
        '
        'outrasFaltas1p
        '
        Me.outrasFaltas1p.Location = New System.Drawing.Point(11, 35)
        Me.outrasFaltas1p.Name = "outrasFaltas1p"
        Me.outrasFaltas1p.Size = New System.Drawing.Size(70, 70)
        Me.outrasFaltas1p.TabIndex = 0
        '
        'outrasFaltas2p
        '
        Me.outrasFaltas2p.Location = New System.Drawing.Point(86, 35)
        Me.outrasFaltas2p.Name = "outrasFaltas2p"
        Me.outrasFaltas2p.Size = New System.Drawing.Size(70, 70)
        Me.outrasFaltas2p.TabIndex = 0
        '
        'outrasFaltas3p
        '
        Me.outrasFaltas3p.Location = New System.Drawing.Point(161, 35)
        Me.outrasFaltas3p.Name = "outrasFaltas3p"
        Me.outrasFaltas3p.Size = New System.Drawing.Size(70, 70)
        Me.outrasFaltas3p.TabIndex = 0
        '
        'lbl1P5
        '
        Me.lbl1P5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1P5.ForeColor = System.Drawing.Color.White
        Me.lbl1P5.Location = New System.Drawing.Point(11, 105)
        Me.lbl1P5.Name = "lbl1P5"
        Me.lbl1P5.Size = New System.Drawing.Size(70, 23)
        Me.lbl1P5.TabIndex = 1
        Me.lbl1P5.Text = "1.º P"
        Me.lbl1P5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2P5
        '
        Me.lbl2P5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2P5.ForeColor = System.Drawing.Color.White
        Me.lbl2P5.Location = New System.Drawing.Point(86, 105)
        Me.lbl2P5.Name = "lbl2P5"
        Me.lbl2P5.Size = New System.Drawing.Size(70, 23)
        Me.lbl2P5.TabIndex = 1
        Me.lbl2P5.Text = "2.º P"
        Me.lbl2P5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl3P5
        '
        Me.lbl3P5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3P5.ForeColor = System.Drawing.Color.White
        Me.lbl3P5.Location = New System.Drawing.Point(161, 105)
        Me.lbl3P5.Name = "lbl3P5"
        Me.lbl3P5.Size = New System.Drawing.Size(70, 23)
        Me.lbl3P5.TabIndex = 1
        Me.lbl3P5.Text = "3.º P"
        Me.lbl3P5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'aspAbsentismo
        '
        Me.aspAbsentismo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspAbsentismo.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.aspAbsentismo.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.aspAbsentismo.Location = New System.Drawing.Point(0, 0)
        Me.aspAbsentismo.Name = "aspAbsentismo"
        Me.aspAbsentismo.Path = CType(Nothing, String)
        Me.aspAbsentismo.Size = New System.Drawing.Size(244, 242)
        Me.aspAbsentismo.TabIndex = 0
        '
        'PAAbsentismo
        '
        Me.PAAbsentismo.Controls.Add(Me.Label35)
        Me.PAAbsentismo.Controls.Add(Me.aspQualidadeSucesso)
        Me.PAAbsentismo.Controls.Add(Me.PAQualidadeSucessoAnterior)
        Me.PAAbsentismo.Controls.Add(Me.PASucessoAnterior)
        Me.PAAbsentismo.Controls.Add(Me.aspSucesso)
        Me.PAAbsentismo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAAbsentismo.Location = New System.Drawing.Point(0, 29)
        Me.PAAbsentismo.Name = "PAAbsentismo"
        Me.PAAbsentismo.Size = New System.Drawing.Size(977, 150)
        Me.PAAbsentismo.TabIndex = 1
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.White
        Me.Label35.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(486, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(2, 150)
        Me.Label35.TabIndex = 2
        '
        'aspQualidadeSucesso
        '
        Me.aspQualidadeSucesso.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspQualidadeSucesso.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.aspQualidadeSucesso.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.aspQualidadeSucesso.Location = New System.Drawing.Point(489, 0)
        Me.aspQualidadeSucesso.Name = "aspQualidadeSucesso"
        Me.aspQualidadeSucesso.Path = CType(Nothing, String)
        Me.aspQualidadeSucesso.Size = New System.Drawing.Size(244, 150)
        Me.aspQualidadeSucesso.TabIndex = 0
        '
        'PAQualidadeSucessoAnterior
        '
        Me.PAQualidadeSucessoAnterior.Controls.Add(Me.qualSucesso1p)
        Me.PAQualidadeSucessoAnterior.Controls.Add(Me.qualSucesso2p)
        Me.PAQualidadeSucessoAnterior.Controls.Add(Me.qualSucesso3p)
        Me.PAQualidadeSucessoAnterior.Controls.Add(Me.lbl1P4)
        Me.PAQualidadeSucessoAnterior.Controls.Add(Me.lbl2P4)
        Me.PAQualidadeSucessoAnterior.Controls.Add(Me.lbl3P4)
        Me.PAQualidadeSucessoAnterior.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.PAQualidadeSucessoAnterior.Location = New System.Drawing.Point(733, 0)
        Me.PAQualidadeSucessoAnterior.Name = "PAQualidadeSucessoAnterior"
        Me.PAQualidadeSucessoAnterior.Size = New System.Drawing.Size(242, 150)
        Me.PAQualidadeSucessoAnterior.TabIndex = 1
        '
        'qualSucesso1p
        '
        Me.qualSucesso1p.Location = New System.Drawing.Point(11, 35)
        Me.qualSucesso1p.Name = "qualSucesso1p"
        Me.qualSucesso1p.Size = New System.Drawing.Size(70, 70)
        Me.qualSucesso1p.TabIndex = 0
        '
        'qualSucesso2p
        '
        Me.qualSucesso2p.Location = New System.Drawing.Point(86, 35)
        Me.qualSucesso2p.Name = "qualSucesso2p"
        Me.qualSucesso2p.Size = New System.Drawing.Size(70, 70)
        Me.qualSucesso2p.TabIndex = 0
        '
        'qualSucesso3p
        '
        Me.qualSucesso3p.Location = New System.Drawing.Point(161, 35)
        Me.qualSucesso3p.Name = "qualSucesso3p"
        Me.qualSucesso3p.Size = New System.Drawing.Size(70, 70)
        Me.qualSucesso3p.TabIndex = 0
        '
        'lbl1P4
        '
        Me.lbl1P4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1P4.ForeColor = System.Drawing.Color.White
        Me.lbl1P4.Location = New System.Drawing.Point(11, 105)
        Me.lbl1P4.Name = "lbl1P4"
        Me.lbl1P4.Size = New System.Drawing.Size(70, 23)
        Me.lbl1P4.TabIndex = 1
        Me.lbl1P4.Text = "1.º P"
        Me.lbl1P4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2P4
        '
        Me.lbl2P4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2P4.ForeColor = System.Drawing.Color.White
        Me.lbl2P4.Location = New System.Drawing.Point(86, 105)
        Me.lbl2P4.Name = "lbl2P4"
        Me.lbl2P4.Size = New System.Drawing.Size(70, 23)
        Me.lbl2P4.TabIndex = 1
        Me.lbl2P4.Text = "2.º P"
        Me.lbl2P4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl3P4
        '
        Me.lbl3P4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3P4.ForeColor = System.Drawing.Color.White
        Me.lbl3P4.Location = New System.Drawing.Point(161, 105)
        Me.lbl3P4.Name = "lbl3P4"
        Me.lbl3P4.Size = New System.Drawing.Size(70, 23)
        Me.lbl3P4.TabIndex = 1
        Me.lbl3P4.Text = "3.º P"
        Me.lbl3P4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PASucessoAnterior
        '
        Me.PASucessoAnterior.Controls.Add(Me.lbl3P1)
        Me.PASucessoAnterior.Controls.Add(Me.lbl2P1)
        Me.PASucessoAnterior.Controls.Add(Me.lbl1P1)
        Me.PASucessoAnterior.Controls.Add(Me.sucesso3p)
        Me.PASucessoAnterior.Controls.Add(Me.sucesso2p)
        Me.PASucessoAnterior.Controls.Add(Me.sucesso1p)
        Me.PASucessoAnterior.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.PASucessoAnterior.Location = New System.Drawing.Point(244, 0)
        Me.PASucessoAnterior.Name = "PASucessoAnterior"
        Me.PASucessoAnterior.Size = New System.Drawing.Size(242, 150)
        Me.PASucessoAnterior.TabIndex = 1
        '
        'lbl3P1
        '
        Me.lbl3P1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3P1.ForeColor = System.Drawing.Color.White
        Me.lbl3P1.Location = New System.Drawing.Point(161, 105)
        Me.lbl3P1.Name = "lbl3P1"
        Me.lbl3P1.Size = New System.Drawing.Size(70, 23)
        Me.lbl3P1.TabIndex = 1
        Me.lbl3P1.Text = "3.º P"
        Me.lbl3P1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2P1
        '
        Me.lbl2P1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2P1.ForeColor = System.Drawing.Color.White
        Me.lbl2P1.Location = New System.Drawing.Point(86, 105)
        Me.lbl2P1.Name = "lbl2P1"
        Me.lbl2P1.Size = New System.Drawing.Size(70, 23)
        Me.lbl2P1.TabIndex = 1
        Me.lbl2P1.Text = "2.º P"
        Me.lbl2P1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl1P1
        '
        Me.lbl1P1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1P1.ForeColor = System.Drawing.Color.White
        Me.lbl1P1.Location = New System.Drawing.Point(11, 105)
        Me.lbl1P1.Name = "lbl1P1"
        Me.lbl1P1.Size = New System.Drawing.Size(70, 23)
        Me.lbl1P1.TabIndex = 1
        Me.lbl1P1.Text = "1.º P"
        Me.lbl1P1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sucesso3p
        '
        Me.sucesso3p.Location = New System.Drawing.Point(161, 35)
        Me.sucesso3p.Name = "sucesso3p"
        Me.sucesso3p.Size = New System.Drawing.Size(70, 70)
        Me.sucesso3p.TabIndex = 0
        '
        'sucesso2p
        '
        Me.sucesso2p.Location = New System.Drawing.Point(86, 35)
        Me.sucesso2p.Name = "sucesso2p"
        Me.sucesso2p.Size = New System.Drawing.Size(70, 70)
        Me.sucesso2p.TabIndex = 0
        '
        'sucesso1p
        '
        Me.sucesso1p.Location = New System.Drawing.Point(11, 35)
        Me.sucesso1p.Name = "sucesso1p"
        Me.sucesso1p.Size = New System.Drawing.Size(70, 70)
        Me.sucesso1p.TabIndex = 0
        '
        'aspSucesso
        '
        Me.aspSucesso.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspSucesso.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.aspSucesso.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.aspSucesso.Location = New System.Drawing.Point(0, 0)
        Me.aspSucesso.Name = "aspSucesso"
        Me.aspSucesso.Path = CType(Nothing, String)
        Me.aspSucesso.Size = New System.Drawing.Size(244, 242)
        Me.aspSucesso.TabIndex = 0
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Label3)
        Me.Panel14.Controls.Add(Me.Label2)
        Me.Panel14.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(977, 29)
        Me.Panel14.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(490, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(487, 29)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Em comparação com o ano anterior"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(487, 29)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Em comparação com o ano anterior"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Panel20.Controls.Add(Me.Label25)
        Me.Panel20.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 0)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(977, 25)
        Me.Panel20.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label25.Size = New System.Drawing.Size(284, 25)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Análise comparativa"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAAteHoje
        '
        Me.PAAteHoje.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.PAAteHoje.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PAAteHoje.Controls.Add(Me.PAContentAteHoje)
        Me.PAAteHoje.Controls.Add(Me.PATituloAteHoje)
        Me.PAAteHoje.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAAteHoje.Location = New System.Drawing.Point(0, 106)
        Me.PAAteHoje.Name = "PAAteHoje"
        Me.PAAteHoje.Size = New System.Drawing.Size(979, 176)
        Me.PAAteHoje.TabIndex = 0
        '
        'PAContentAteHoje
        '
        Me.PAContentAteHoje.Controls.Add(Me.aspAtividadesPAA)
        Me.PAContentAteHoje.Controls.Add(Me.aspCumprimentoAulasPrevistas)
        Me.PAContentAteHoje.Controls.Add(Me.Panel13)
        Me.PAContentAteHoje.Controls.Add(Me.Panel24)
        Me.PAContentAteHoje.Controls.Add(Me.Panel28)
        Me.PAContentAteHoje.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PAContentAteHoje.Location = New System.Drawing.Point(0, 25)
        Me.PAContentAteHoje.Name = "PAContentAteHoje"
        Me.PAContentAteHoje.Size = New System.Drawing.Size(977, 149)
        Me.PAContentAteHoje.TabIndex = 0
        '
        'aspAtividadesPAA
        '
        Me.aspAtividadesPAA.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspAtividadesPAA.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.aspAtividadesPAA.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.aspAtividadesPAA.Location = New System.Drawing.Point(733, 0)
        Me.aspAtividadesPAA.Name = "aspAtividadesPAA"
        Me.aspAtividadesPAA.Path = CType(Nothing, String)
        Me.aspAtividadesPAA.Size = New System.Drawing.Size(180, 149)
        Me.aspAtividadesPAA.TabIndex = 0
        '
        'aspCumprimentoAulasPrevistas
        '
        Me.aspCumprimentoAulasPrevistas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspCumprimentoAulasPrevistas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.aspCumprimentoAulasPrevistas.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.aspCumprimentoAulasPrevistas.Location = New System.Drawing.Point(0, 0)
        Me.aspCumprimentoAulasPrevistas.Name = "aspCumprimentoAulasPrevistas"
        Me.aspCumprimentoAulasPrevistas.Path = CType(Nothing, String)
        Me.aspCumprimentoAulasPrevistas.Size = New System.Drawing.Size(180, 149)
        Me.aspCumprimentoAulasPrevistas.TabIndex = 0
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.lblNAtividades)
        Me.Panel13.Controls.Add(Me.Label11)
        Me.Panel13.Location = New System.Drawing.Point(574, 20)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(160, 60)
        Me.Panel13.TabIndex = 1
        '
        'lblNAtividades
        '
        Me.lblNAtividades.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblNAtividades.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNAtividades.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAtividades.ForeColor = System.Drawing.Color.White
        Me.lblNAtividades.Location = New System.Drawing.Point(0, 35)
        Me.lblNAtividades.Name = "lblNAtividades"
        Me.lblNAtividades.Size = New System.Drawing.Size(86, 35)
        Me.lblNAtividades.TabIndex = 1
        Me.lblNAtividades.Text = "N.º"
        Me.lblNAtividades.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.Label11.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 30)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Ativ. a dinamizar (PAA)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.lblNFaltas)
        Me.Panel24.Controls.Add(Me.Label21)
        Me.Panel24.Location = New System.Drawing.Point(409, 20)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(160, 60)
        Me.Panel24.TabIndex = 1
        '
        'lblNFaltas
        '
        Me.lblNFaltas.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(61, Byte), Integer))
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
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.Label21.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(160, 30)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Faltas"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.lblNSumariosEmFalta)
        Me.Panel28.Controls.Add(Me.Label36)
        Me.Panel28.Location = New System.Drawing.Point(244, 20)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(160, 60)
        Me.Panel28.TabIndex = 1
        '
        'lblNSumariosEmFalta
        '
        Me.lblNSumariosEmFalta.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.lblNSumariosEmFalta.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNSumariosEmFalta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSumariosEmFalta.ForeColor = System.Drawing.Color.White
        Me.lblNSumariosEmFalta.Location = New System.Drawing.Point(0, 35)
        Me.lblNSumariosEmFalta.Name = "lblNSumariosEmFalta"
        Me.lblNSumariosEmFalta.Size = New System.Drawing.Size(86, 35)
        Me.lblNSumariosEmFalta.TabIndex = 1
        Me.lblNSumariosEmFalta.Text = "N.º"
        Me.lblNSumariosEmFalta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.Label36.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.White
        Me.Label36.Location = New System.Drawing.Point(0, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(160, 30)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Sumários em falta"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Label45.Text = "Atividade docente"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.PACaracterizacao.Size = New System.Drawing.Size(979, 106)
        Me.PACaracterizacao.TabIndex = 0
        '
        'PAContentCaracterizacao
        '
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel17)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel15)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel16)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel10)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel4)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel5)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel1)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel9)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel2)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel8)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel3)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel7)
        Me.PAContentCaracterizacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PAContentCaracterizacao.Location = New System.Drawing.Point(0, 25)
        Me.PAContentCaracterizacao.Name = "PAContentCaracterizacao"
        Me.PAContentCaracterizacao.Size = New System.Drawing.Size(977, 79)
        Me.PAContentCaracterizacao.TabIndex = 0
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.lblNEstrangeiros)
        Me.Panel17.Controls.Add(Me.Label56)
        Me.Panel17.Location = New System.Drawing.Point(328, 11)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(71, 60)
        Me.Panel17.TabIndex = 1
        '
        'lblNEstrangeiros
        '
        Me.lblNEstrangeiros.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.lblNEstrangeiros.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNEstrangeiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEstrangeiros.ForeColor = System.Drawing.Color.White
        Me.lblNEstrangeiros.Location = New System.Drawing.Point(0, 35)
        Me.lblNEstrangeiros.Name = "lblNEstrangeiros"
        Me.lblNEstrangeiros.Size = New System.Drawing.Size(71, 30)
        Me.lblNEstrangeiros.TabIndex = 1
        Me.lblNEstrangeiros.Text = "N.º"
        Me.lblNEstrangeiros.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label56.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.White
        Me.Label56.Location = New System.Drawing.Point(0, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(71, 30)
        Me.Label56.TabIndex = 0
        Me.Label56.Text = "Estrang."
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.lblNAnos)
        Me.Panel15.Controls.Add(Me.Label13)
        Me.Panel15.Location = New System.Drawing.Point(723, 11)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(71, 60)
        Me.Panel15.TabIndex = 1
        '
        'lblNAnos
        '
        Me.lblNAnos.BackColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(52, Byte), Integer))
        Me.lblNAnos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNAnos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAnos.ForeColor = System.Drawing.Color.White
        Me.lblNAnos.Location = New System.Drawing.Point(0, 35)
        Me.lblNAnos.Name = "lblNAnos"
        Me.lblNAnos.Size = New System.Drawing.Size(71, 30)
        Me.lblNAnos.TabIndex = 1
        Me.lblNAnos.Text = "N.º"
        Me.lblNAnos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label13.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 30)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Anos"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.lblNTurmas)
        Me.Panel16.Controls.Add(Me.Label17)
        Me.Panel16.Location = New System.Drawing.Point(647, 11)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(71, 60)
        Me.Panel16.TabIndex = 1
        '
        'lblNTurmas
        '
        Me.lblNTurmas.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.lblNTurmas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNTurmas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNTurmas.ForeColor = System.Drawing.Color.White
        Me.lblNTurmas.Location = New System.Drawing.Point(0, 35)
        Me.lblNTurmas.Name = "lblNTurmas"
        Me.lblNTurmas.Size = New System.Drawing.Size(71, 30)
        Me.lblNTurmas.TabIndex = 1
        Me.lblNTurmas.Text = "N.º"
        Me.lblNTurmas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(41, Byte), Integer))
        Me.Label17.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(71, 30)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Turmas"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lblNCEI)
        Me.Panel10.Controls.Add(Me.Label20)
        Me.Panel10.Location = New System.Drawing.Point(252, 11)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(71, 60)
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
        Me.lblNCEI.Size = New System.Drawing.Size(71, 30)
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
        Me.Label20.Size = New System.Drawing.Size(71, 30)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "CEI"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblNCargos)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Location = New System.Drawing.Point(812, 11)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(71, 60)
        Me.Panel4.TabIndex = 1
        '
        'lblNCargos
        '
        Me.lblNCargos.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.lblNCargos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNCargos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNCargos.ForeColor = System.Drawing.Color.White
        Me.lblNCargos.Location = New System.Drawing.Point(0, 35)
        Me.lblNCargos.Name = "lblNCargos"
        Me.lblNCargos.Size = New System.Drawing.Size(71, 30)
        Me.lblNCargos.TabIndex = 1
        Me.lblNCargos.Text = "N.º"
        Me.lblNCargos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label8.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 30)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Cargos"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblNApoios)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Location = New System.Drawing.Point(888, 11)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(71, 60)
        Me.Panel5.TabIndex = 1
        '
        'lblNApoios
        '
        Me.lblNApoios.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.lblNApoios.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNApoios.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNApoios.ForeColor = System.Drawing.Color.White
        Me.lblNApoios.Location = New System.Drawing.Point(0, 35)
        Me.lblNApoios.Name = "lblNApoios"
        Me.lblNApoios.Size = New System.Drawing.Size(71, 30)
        Me.lblNApoios.TabIndex = 1
        Me.lblNApoios.Text = "N.º"
        Me.lblNApoios.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Label10.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 30)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Apoios"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblNAlunos)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(10, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(71, 60)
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
        Me.lblNAlunos.Size = New System.Drawing.Size(71, 30)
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
        Me.Label1.Size = New System.Drawing.Size(71, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Alunos"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.lblNPLNM)
        Me.Panel9.Controls.Add(Me.Label18)
        Me.Panel9.Location = New System.Drawing.Point(404, 11)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(71, 60)
        Me.Panel9.TabIndex = 1
        '
        'lblNPLNM
        '
        Me.lblNPLNM.BackColor = System.Drawing.Color.IndianRed
        Me.lblNPLNM.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNPLNM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNPLNM.ForeColor = System.Drawing.Color.White
        Me.lblNPLNM.Location = New System.Drawing.Point(0, 35)
        Me.lblNPLNM.Name = "lblNPLNM"
        Me.lblNPLNM.Size = New System.Drawing.Size(71, 30)
        Me.lblNPLNM.TabIndex = 1
        Me.lblNPLNM.Text = "N.º"
        Me.lblNPLNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Firebrick
        Me.Label18.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 30)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "PLNM"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblNNEE)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Location = New System.Drawing.Point(176, 11)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(71, 60)
        Me.Panel2.TabIndex = 1
        '
        'lblNNEE
        '
        Me.lblNNEE.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.lblNNEE.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNNEE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNNEE.ForeColor = System.Drawing.Color.White
        Me.lblNNEE.Location = New System.Drawing.Point(0, 35)
        Me.lblNNEE.Name = "lblNNEE"
        Me.lblNNEE.Size = New System.Drawing.Size(71, 30)
        Me.lblNNEE.TabIndex = 1
        Me.lblNNEE.Text = "N.º"
        Me.lblNNEE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 30)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "NEE"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.lblNASEB)
        Me.Panel8.Controls.Add(Me.Label16)
        Me.Panel8.Location = New System.Drawing.Point(556, 11)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(71, 60)
        Me.Panel8.TabIndex = 1
        '
        'lblNASEB
        '
        Me.lblNASEB.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.lblNASEB.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNASEB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNASEB.ForeColor = System.Drawing.Color.White
        Me.lblNASEB.Location = New System.Drawing.Point(0, 35)
        Me.lblNASEB.Name = "lblNASEB"
        Me.lblNASEB.Size = New System.Drawing.Size(71, 30)
        Me.lblNASEB.TabIndex = 1
        Me.lblNASEB.Text = "N.º"
        Me.lblNASEB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.Label16.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(71, 30)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "ASE B"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblNRapazes)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(86, 11)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(71, 60)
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
        Me.lblNRapazes.Size = New System.Drawing.Size(71, 30)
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
        Me.Label6.Size = New System.Drawing.Size(71, 30)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Rapazes"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lblNASEA)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Location = New System.Drawing.Point(480, 11)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(71, 60)
        Me.Panel7.TabIndex = 1
        '
        'lblNASEA
        '
        Me.lblNASEA.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.lblNASEA.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNASEA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNASEA.ForeColor = System.Drawing.Color.White
        Me.lblNASEA.Location = New System.Drawing.Point(0, 35)
        Me.lblNASEA.Name = "lblNASEA"
        Me.lblNASEA.Size = New System.Drawing.Size(71, 30)
        Me.lblNASEA.TabIndex = 1
        Me.lblNASEA.Text = "N.º"
        Me.lblNASEA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Label14.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 30)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "ASE A"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.lblTituloCaracterizacao.Text = "Corpo discente e serviço distribuído"
        Me.lblTituloCaracterizacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DashBoardDocente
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
        Me.Panel6.ResumeLayout(False)
        Me.flowCabecalho.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.PAIndisciplinaAnterior.ResumeLayout(False)
        Me.PAIndisciplinaAnterior2.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.PAAbsentismoAnterior.ResumeLayout(False)
        Me.PAOutrasFaltasAnterior.ResumeLayout(False)
        Me.PAAbsentismo.ResumeLayout(False)
        Me.PAQualidadeSucessoAnterior.ResumeLayout(False)
        Me.PASucessoAnterior.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.PAAteHoje.ResumeLayout(False)
        Me.PAContentAteHoje.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.PATituloAteHoje.ResumeLayout(False)
        Me.PACaracterizacao.ResumeLayout(False)
        Me.PAContentCaracterizacao.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.PATituloCaracterizacao.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
