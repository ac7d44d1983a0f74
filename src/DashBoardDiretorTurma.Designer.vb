<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DashBoardDiretorTurma
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PAGroups = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel21 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel19 = New Gizmox.WebGUI.Forms.Panel()
        Me.PALinhaGrafs2 = New Gizmox.WebGUI.Forms.Panel()
        Me.aspOutrasFaltas = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.aspAusencias = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.PALinhaGrafs1 = New Gizmox.WebGUI.Forms.Panel()
        Me.aspIndisciplina = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.aspSucessoQSucesso = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.PAAbsentismo = New Gizmox.WebGUI.Forms.Panel()
        Me.aspSemana = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.aspDisciplina = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.aspGenero = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel14 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.aspFaltasDisciplinares = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel20 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label25 = New Gizmox.WebGUI.Forms.Label()
        Me.PAAteHoje = New Gizmox.WebGUI.Forms.Panel()
        Me.PAContentAteHoje = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel13 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNAcessos = New Gizmox.WebGUI.Forms.Label()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel12 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNMarcacoes = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel11 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNFaltasInjustificadas = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel24 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNFaltasDisciplinares = New Gizmox.WebGUI.Forms.Label()
        Me.Label21 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel28 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNRegistosComportamento = New Gizmox.WebGUI.Forms.Label()
        Me.Label36 = New Gizmox.WebGUI.Forms.Label()
        Me.PATituloAteHoje = New Gizmox.WebGUI.Forms.Panel()
        Me.Label45 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetailsCaract = New Gizmox.WebGUI.Forms.Panel()
        Me.PACaracterizacao = New Gizmox.WebGUI.Forms.Panel()
        Me.PAContentCaracterizacao = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel23 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNEnsArticulado = New Gizmox.WebGUI.Forms.Label()
        Me.Label47 = New Gizmox.WebGUI.Forms.Label()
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
        Me.Panel18 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNNEE = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheNEE = New Gizmox.WebGUI.Forms.Panel()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel8 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel25 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblDL54 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheDL54 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label16 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNRapazes = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel7 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel22 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNASEA = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheASE = New Gizmox.WebGUI.Forms.Panel()
        Me.Label14 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel15 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNRepetentes = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheRep = New Gizmox.WebGUI.Forms.Panel()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel17 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNEstrangeiro = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheEstrangeiros = New Gizmox.WebGUI.Forms.Panel()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel16 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNEmApoio = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDetalheEmApoio = New Gizmox.WebGUI.Forms.Panel()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.PATituloCaracterizacao = New Gizmox.WebGUI.Forms.Panel()
        Me.lblTituloCaracterizacao = New Gizmox.WebGUI.Forms.Label()
        Me.PAGroups.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.PALinhaGrafs2.SuspendLayout()
        Me.PALinhaGrafs1.SuspendLayout()
        Me.PAAbsentismo.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.PAAteHoje.SuspendLayout()
        Me.PAContentAteHoje.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.PATituloAteHoje.SuspendLayout()
        Me.PACaracterizacao.SuspendLayout()
        Me.PAContentCaracterizacao.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.PATituloCaracterizacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAGroups
        '
        Me.PAGroups.Controls.Add(Me.Panel21)
        Me.PAGroups.Controls.Add(Me.PAAteHoje)
        Me.PAGroups.Controls.Add(Me.pnlDetailsCaract)
        Me.PAGroups.Controls.Add(Me.PACaracterizacao)
        Me.PAGroups.Location = New System.Drawing.Point(0, 0)
        Me.PAGroups.Name = "PAGroups"
        Me.PAGroups.Size = New System.Drawing.Size(979, 1430)
        Me.PAGroups.TabIndex = 0
        '
        'Panel21
        '
        Me.Panel21.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel21.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel21.Controls.Add(Me.Panel19)
        Me.Panel21.Controls.Add(Me.Panel20)
        Me.Panel21.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 470)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(979, 958)
        Me.Panel21.TabIndex = 0
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.PALinhaGrafs2)
        Me.Panel19.Controls.Add(Me.PALinhaGrafs1)
        Me.Panel19.Controls.Add(Me.PAAbsentismo)
        Me.Panel19.Controls.Add(Me.Panel14)
        Me.Panel19.Controls.Add(Me.aspFaltasDisciplinares)
        Me.Panel19.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel19.Location = New System.Drawing.Point(0, 25)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(977, 931)
        Me.Panel19.TabIndex = 0
        '
        'PALinhaGrafs2
        '
        Me.PALinhaGrafs2.Controls.Add(Me.aspOutrasFaltas)
        Me.PALinhaGrafs2.Controls.Add(Me.aspAusencias)
        Me.PALinhaGrafs2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PALinhaGrafs2.Location = New System.Drawing.Point(0, 779)
        Me.PALinhaGrafs2.Name = "PALinhaGrafs2"
        Me.PALinhaGrafs2.Size = New System.Drawing.Size(977, 150)
        Me.PALinhaGrafs2.TabIndex = 2
        '
        'aspOutrasFaltas
        '
        Me.aspOutrasFaltas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspOutrasFaltas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.aspOutrasFaltas.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.aspOutrasFaltas.Location = New System.Drawing.Point(325, 0)
        Me.aspOutrasFaltas.Name = "aspOutrasFaltas"
        Me.aspOutrasFaltas.Path = Nothing
        Me.aspOutrasFaltas.Size = New System.Drawing.Size(487, 150)
        Me.aspOutrasFaltas.TabIndex = 0
        '
        'aspAusencias
        '
        Me.aspAusencias.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspAusencias.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.aspAusencias.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.aspAusencias.Location = New System.Drawing.Point(0, 0)
        Me.aspAusencias.Name = "aspAusencias"
        Me.aspAusencias.Path = Nothing
        Me.aspAusencias.Size = New System.Drawing.Size(487, 150)
        Me.aspAusencias.TabIndex = 0
        '
        'PALinhaGrafs1
        '
        Me.PALinhaGrafs1.Controls.Add(Me.aspIndisciplina)
        Me.PALinhaGrafs1.Controls.Add(Me.aspSucessoQSucesso)
        Me.PALinhaGrafs1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PALinhaGrafs1.Location = New System.Drawing.Point(0, 629)
        Me.PALinhaGrafs1.Name = "PALinhaGrafs1"
        Me.PALinhaGrafs1.Size = New System.Drawing.Size(977, 150)
        Me.PALinhaGrafs1.TabIndex = 2
        '
        'aspIndisciplina
        '
        Me.aspIndisciplina.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspIndisciplina.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.aspIndisciplina.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.aspIndisciplina.Location = New System.Drawing.Point(325, 0)
        Me.aspIndisciplina.Name = "aspIndisciplina"
        Me.aspIndisciplina.Path = Nothing
        Me.aspIndisciplina.Size = New System.Drawing.Size(487, 150)
        Me.aspIndisciplina.TabIndex = 0
        '
        'aspSucessoQSucesso
        '
        Me.aspSucessoQSucesso.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspSucessoQSucesso.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.aspSucessoQSucesso.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.aspSucessoQSucesso.Location = New System.Drawing.Point(0, 0)
        Me.aspSucessoQSucesso.Name = "aspSucessoQSucesso"
        Me.aspSucessoQSucesso.Path = Nothing
        Me.aspSucessoQSucesso.Size = New System.Drawing.Size(487, 150)
        Me.aspSucessoQSucesso.TabIndex = 0
        '
        'PAAbsentismo
        '
        Me.PAAbsentismo.Controls.Add(Me.aspSemana)
        Me.PAAbsentismo.Controls.Add(Me.aspDisciplina)
        Me.PAAbsentismo.Controls.Add(Me.aspGenero)
        Me.PAAbsentismo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAAbsentismo.Location = New System.Drawing.Point(0, 379)
        Me.PAAbsentismo.Name = "PAAbsentismo"
        Me.PAAbsentismo.Size = New System.Drawing.Size(977, 250)
        Me.PAAbsentismo.TabIndex = 1
        '
        'aspSemana
        '
        Me.aspSemana.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.aspSemana.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspSemana.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.aspSemana.Location = New System.Drawing.Point(619, 0)
        Me.aspSemana.Name = "aspSemana"
        Me.aspSemana.Path = Nothing
        Me.aspSemana.Size = New System.Drawing.Size(244, 250)
        Me.aspSemana.TabIndex = 0
        '
        'aspDisciplina
        '
        Me.aspDisciplina.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.aspDisciplina.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspDisciplina.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.aspDisciplina.Location = New System.Drawing.Point(364, 0)
        Me.aspDisciplina.Name = "aspDisciplina"
        Me.aspDisciplina.Path = Nothing
        Me.aspDisciplina.Size = New System.Drawing.Size(244, 250)
        Me.aspDisciplina.TabIndex = 0
        '
        'aspGenero
        '
        Me.aspGenero.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.aspGenero.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.aspGenero.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.aspGenero.Location = New System.Drawing.Point(109, 0)
        Me.aspGenero.Name = "aspGenero"
        Me.aspGenero.Path = Nothing
        Me.aspGenero.Size = New System.Drawing.Size(244, 250)
        Me.aspGenero.TabIndex = 0
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Label2)
        Me.Panel14.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 350)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(977, 29)
        Me.Panel14.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(304, 29)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Absentismo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'aspFaltasDisciplinares
        '
        Me.aspFaltasDisciplinares.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.aspFaltasDisciplinares.Location = New System.Drawing.Point(0, 0)
        Me.aspFaltasDisciplinares.Name = "aspFaltasDisciplinares"
        Me.aspFaltasDisciplinares.Path = Nothing
        Me.aspFaltasDisciplinares.Size = New System.Drawing.Size(977, 350)
        Me.aspFaltasDisciplinares.TabIndex = 0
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
        Me.Label25.Text = "Em geral"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAAteHoje
        '
        Me.PAAteHoje.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.PAAteHoje.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.PAAteHoje.Controls.Add(Me.PAContentAteHoje)
        Me.PAAteHoje.Controls.Add(Me.PATituloAteHoje)
        Me.PAAteHoje.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAAteHoje.Location = New System.Drawing.Point(0, 366)
        Me.PAAteHoje.Name = "PAAteHoje"
        Me.PAAteHoje.Size = New System.Drawing.Size(979, 104)
        Me.PAAteHoje.TabIndex = 0
        '
        'PAContentAteHoje
        '
        Me.PAContentAteHoje.Controls.Add(Me.Panel13)
        Me.PAContentAteHoje.Controls.Add(Me.Panel12)
        Me.PAContentAteHoje.Controls.Add(Me.Panel11)
        Me.PAContentAteHoje.Controls.Add(Me.Panel24)
        Me.PAContentAteHoje.Controls.Add(Me.Panel28)
        Me.PAContentAteHoje.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PAContentAteHoje.Location = New System.Drawing.Point(0, 25)
        Me.PAContentAteHoje.Name = "PAContentAteHoje"
        Me.PAContentAteHoje.Size = New System.Drawing.Size(977, 77)
        Me.PAContentAteHoje.TabIndex = 0
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.lblNAcessos)
        Me.Panel13.Controls.Add(Me.Label11)
        Me.Panel13.Location = New System.Drawing.Point(807, 7)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(160, 60)
        Me.Panel13.TabIndex = 1
        '
        'lblNAcessos
        '
        Me.lblNAcessos.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblNAcessos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNAcessos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAcessos.ForeColor = System.Drawing.Color.White
        Me.lblNAcessos.Location = New System.Drawing.Point(0, 35)
        Me.lblNAcessos.Name = "lblNAcessos"
        Me.lblNAcessos.Size = New System.Drawing.Size(86, 35)
        Me.lblNAcessos.TabIndex = 1
        Me.lblNAcessos.Text = "N.º"
        Me.lblNAcessos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Label11.Text = "Acessos ao Consulta"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.lblNMarcacoes)
        Me.Panel12.Controls.Add(Me.Label7)
        Me.Panel12.Location = New System.Drawing.Point(601, 7)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(160, 60)
        Me.Panel12.TabIndex = 1
        '
        'lblNMarcacoes
        '
        Me.lblNMarcacoes.BackColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(52, Byte), Integer))
        Me.lblNMarcacoes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNMarcacoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNMarcacoes.ForeColor = System.Drawing.Color.White
        Me.lblNMarcacoes.Location = New System.Drawing.Point(0, 35)
        Me.lblNMarcacoes.Name = "lblNMarcacoes"
        Me.lblNMarcacoes.Size = New System.Drawing.Size(86, 35)
        Me.lblNMarcacoes.TabIndex = 1
        Me.lblNMarcacoes.Text = "N.º"
        Me.lblNMarcacoes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label7.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 30)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Marcações na agenda"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.lblNFaltasInjustificadas)
        Me.Panel11.Controls.Add(Me.Label3)
        Me.Panel11.Location = New System.Drawing.Point(389, 7)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(160, 60)
        Me.Panel11.TabIndex = 1
        '
        'lblNFaltasInjustificadas
        '
        Me.lblNFaltasInjustificadas.BackColor = System.Drawing.Color.IndianRed
        Me.lblNFaltasInjustificadas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNFaltasInjustificadas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFaltasInjustificadas.ForeColor = System.Drawing.Color.White
        Me.lblNFaltasInjustificadas.Location = New System.Drawing.Point(0, 35)
        Me.lblNFaltasInjustificadas.Name = "lblNFaltasInjustificadas"
        Me.lblNFaltasInjustificadas.Size = New System.Drawing.Size(86, 35)
        Me.lblNFaltasInjustificadas.TabIndex = 1
        Me.lblNFaltasInjustificadas.Text = "N.º"
        Me.lblNFaltasInjustificadas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Firebrick
        Me.Label3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 30)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Faltas injustificadas"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.lblNFaltasDisciplinares)
        Me.Panel24.Controls.Add(Me.Label21)
        Me.Panel24.Location = New System.Drawing.Point(219, 7)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(160, 60)
        Me.Panel24.TabIndex = 1
        '
        'lblNFaltasDisciplinares
        '
        Me.lblNFaltasDisciplinares.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblNFaltasDisciplinares.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNFaltasDisciplinares.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFaltasDisciplinares.ForeColor = System.Drawing.Color.White
        Me.lblNFaltasDisciplinares.Location = New System.Drawing.Point(0, 35)
        Me.lblNFaltasDisciplinares.Name = "lblNFaltasDisciplinares"
        Me.lblNFaltasDisciplinares.Size = New System.Drawing.Size(86, 35)
        Me.lblNFaltasDisciplinares.TabIndex = 1
        Me.lblNFaltasDisciplinares.Text = "N.º"
        Me.lblNFaltasDisciplinares.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(24, Byte), Integer))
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
        Me.Panel28.Controls.Add(Me.lblNRegistosComportamento)
        Me.Panel28.Controls.Add(Me.Label36)
        Me.Panel28.Location = New System.Drawing.Point(10, 7)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(160, 60)
        Me.Panel28.TabIndex = 1
        '
        'lblNRegistosComportamento
        '
        Me.lblNRegistosComportamento.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.lblNRegistosComportamento.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNRegistosComportamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRegistosComportamento.ForeColor = System.Drawing.Color.White
        Me.lblNRegistosComportamento.Location = New System.Drawing.Point(0, 35)
        Me.lblNRegistosComportamento.Name = "lblNRegistosComportamento"
        Me.lblNRegistosComportamento.Size = New System.Drawing.Size(86, 35)
        Me.lblNRegistosComportamento.TabIndex = 1
        Me.lblNRegistosComportamento.Text = "N.º"
        Me.lblNRegistosComportamento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Label45.Text = "Nos últimos 7 dias..."
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDetailsCaract
        '
        Me.pnlDetailsCaract.BackColor = System.Drawing.Color.Black
        Me.pnlDetailsCaract.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(1, 3, 1, 1)
        Me.pnlDetailsCaract.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlDetailsCaract.DockPadding.Bottom = 10
        Me.pnlDetailsCaract.DockPadding.Left = 22
        Me.pnlDetailsCaract.DockPadding.Top = 10
        Me.pnlDetailsCaract.Location = New System.Drawing.Point(0, 106)
        Me.pnlDetailsCaract.Name = "pnlDetailsCaract"
        Me.pnlDetailsCaract.Padding = New Gizmox.WebGUI.Forms.Padding(22, 10, 0, 10)
        Me.pnlDetailsCaract.Size = New System.Drawing.Size(979, 260)
        Me.pnlDetailsCaract.TabIndex = 1
        Me.pnlDetailsCaract.Visible = False
        '
        'PACaracterizacao
        '
        Me.PACaracterizacao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.PACaracterizacao.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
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
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel23)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel10)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel1)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel9)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel2)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel8)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel3)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel7)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel4)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel6)
        Me.PAContentCaracterizacao.Controls.Add(Me.Panel5)
        Me.PAContentCaracterizacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PAContentCaracterizacao.Location = New System.Drawing.Point(0, 25)
        Me.PAContentCaracterizacao.Name = "PAContentCaracterizacao"
        Me.PAContentCaracterizacao.Size = New System.Drawing.Size(977, 79)
        Me.PAContentCaracterizacao.TabIndex = 0
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.lblNEnsArticulado)
        Me.Panel23.Controls.Add(Me.Label47)
        Me.Panel23.Location = New System.Drawing.Point(367, 10)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(76, 60)
        Me.Panel23.TabIndex = 1
        '
        'lblNEnsArticulado
        '
        Me.lblNEnsArticulado.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.lblNEnsArticulado.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNEnsArticulado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEnsArticulado.ForeColor = System.Drawing.Color.White
        Me.lblNEnsArticulado.Location = New System.Drawing.Point(0, 35)
        Me.lblNEnsArticulado.Name = "lblNEnsArticulado"
        Me.lblNEnsArticulado.Size = New System.Drawing.Size(86, 23)
        Me.lblNEnsArticulado.TabIndex = 1
        Me.lblNEnsArticulado.Text = "N.º"
        Me.lblNEnsArticulado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label47.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.White
        Me.Label47.Location = New System.Drawing.Point(0, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(76, 30)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Ens. Artic."
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lblNCEI)
        Me.Panel10.Controls.Add(Me.Label20)
        Me.Panel10.Location = New System.Drawing.Point(719, 10)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(76, 60)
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
        Me.Panel1.Location = New System.Drawing.Point(10, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(76, 60)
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
        Me.Panel9.Location = New System.Drawing.Point(547, 10)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(76, 60)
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
        Me.Panel2.Controls.Add(Me.Panel18)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Location = New System.Drawing.Point(638, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(76, 60)
        Me.Panel2.TabIndex = 1
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.Panel18.Controls.Add(Me.lblNNEE)
        Me.Panel18.Controls.Add(Me.pnlDetalheNEE)
        Me.Panel18.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel18.Location = New System.Drawing.Point(0, 30)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(76, 30)
        Me.Panel18.TabIndex = 2
        '
        'lblNNEE
        '
        Me.lblNNEE.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.lblNNEE.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNNEE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNNEE.ForeColor = System.Drawing.Color.White
        Me.lblNNEE.Location = New System.Drawing.Point(0, 0)
        Me.lblNNEE.Name = "lblNNEE"
        Me.lblNNEE.Size = New System.Drawing.Size(63, 30)
        Me.lblNNEE.TabIndex = 1
        Me.lblNNEE.Text = "N.º"
        Me.lblNNEE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheNEE
        '
        Me.pnlDetalheNEE.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.pnlDetalheNEE.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheNEE.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheNEE.Location = New System.Drawing.Point(63, 0)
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
        Me.Label4.Size = New System.Drawing.Size(76, 30)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "NEE"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Panel25)
        Me.Panel8.Controls.Add(Me.Label16)
        Me.Panel8.Location = New System.Drawing.Point(806, 10)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(76, 60)
        Me.Panel8.TabIndex = 1
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.Panel25.Controls.Add(Me.lblDL54)
        Me.Panel25.Controls.Add(Me.pnlDetalheDL54)
        Me.Panel25.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel25.Location = New System.Drawing.Point(0, 30)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(76, 30)
        Me.Panel25.TabIndex = 2
        '
        'lblDL54
        '
        Me.lblDL54.BackColor = System.Drawing.Color.Transparent
        Me.lblDL54.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblDL54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDL54.ForeColor = System.Drawing.Color.White
        Me.lblDL54.Location = New System.Drawing.Point(0, 0)
        Me.lblDL54.Name = "lblDL54"
        Me.lblDL54.Size = New System.Drawing.Size(63, 30)
        Me.lblDL54.TabIndex = 1
        Me.lblDL54.Text = "N.º"
        Me.lblDL54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheDL54
        '
        Me.pnlDetalheDL54.BackColor = System.Drawing.Color.Transparent
        Me.pnlDetalheDL54.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheDL54.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheDL54.Location = New System.Drawing.Point(63, 0)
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
        Me.Label16.Size = New System.Drawing.Size(76, 30)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "DL54"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblNRapazes)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(92, 10)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(76, 60)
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
        Me.Panel7.Controls.Add(Me.Panel22)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Location = New System.Drawing.Point(891, 10)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(76, 60)
        Me.Panel7.TabIndex = 1
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.Panel22.Controls.Add(Me.lblNASEA)
        Me.Panel22.Controls.Add(Me.pnlDetalheASE)
        Me.Panel22.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel22.Location = New System.Drawing.Point(0, 30)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(76, 30)
        Me.Panel22.TabIndex = 2
        '
        'lblNASEA
        '
        Me.lblNASEA.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.lblNASEA.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNASEA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNASEA.ForeColor = System.Drawing.Color.White
        Me.lblNASEA.Location = New System.Drawing.Point(0, 0)
        Me.lblNASEA.Name = "lblNASEA"
        Me.lblNASEA.Size = New System.Drawing.Size(63, 30)
        Me.lblNASEA.TabIndex = 1
        Me.lblNASEA.Text = "N.º"
        Me.lblNASEA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheASE
        '
        Me.pnlDetalheASE.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheASE.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheASE.Location = New System.Drawing.Point(63, 0)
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
        Me.Label14.Size = New System.Drawing.Size(76, 30)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "ASE"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel15)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Location = New System.Drawing.Point(183, 10)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(76, 60)
        Me.Panel4.TabIndex = 1
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.Panel15.Controls.Add(Me.lblNRepetentes)
        Me.Panel15.Controls.Add(Me.pnlDetalheRep)
        Me.Panel15.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel15.Location = New System.Drawing.Point(0, 30)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(76, 30)
        Me.Panel15.TabIndex = 2
        '
        'lblNRepetentes
        '
        Me.lblNRepetentes.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.lblNRepetentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNRepetentes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRepetentes.ForeColor = System.Drawing.Color.White
        Me.lblNRepetentes.Location = New System.Drawing.Point(0, 0)
        Me.lblNRepetentes.Name = "lblNRepetentes"
        Me.lblNRepetentes.Size = New System.Drawing.Size(63, 30)
        Me.lblNRepetentes.TabIndex = 1
        Me.lblNRepetentes.Text = "N.º"
        Me.lblNRepetentes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheRep
        '
        Me.pnlDetalheRep.BackColor = System.Drawing.Color.Transparent
        Me.pnlDetalheRep.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheRep.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheRep.Location = New System.Drawing.Point(63, 0)
        Me.pnlDetalheRep.Name = "pnlDetalheRep"
        Me.pnlDetalheRep.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheRep.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label8.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 30)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Repetentes"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Panel17)
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Location = New System.Drawing.Point(466, 10)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(76, 60)
        Me.Panel6.TabIndex = 1
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.Panel17.Controls.Add(Me.lblNEstrangeiro)
        Me.Panel17.Controls.Add(Me.pnlDetalheEstrangeiros)
        Me.Panel17.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel17.Location = New System.Drawing.Point(0, 30)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(76, 30)
        Me.Panel17.TabIndex = 2
        '
        'lblNEstrangeiro
        '
        Me.lblNEstrangeiro.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.lblNEstrangeiro.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNEstrangeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEstrangeiro.ForeColor = System.Drawing.Color.White
        Me.lblNEstrangeiro.Location = New System.Drawing.Point(0, 0)
        Me.lblNEstrangeiro.Name = "lblNEstrangeiro"
        Me.lblNEstrangeiro.Size = New System.Drawing.Size(63, 30)
        Me.lblNEstrangeiro.TabIndex = 1
        Me.lblNEstrangeiro.Text = "N.º"
        Me.lblNEstrangeiro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheEstrangeiros
        '
        Me.pnlDetalheEstrangeiros.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.pnlDetalheEstrangeiros.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheEstrangeiros.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheEstrangeiros.Location = New System.Drawing.Point(63, 0)
        Me.pnlDetalheEstrangeiros.Name = "pnlDetalheEstrangeiros"
        Me.pnlDetalheEstrangeiros.Size = New System.Drawing.Size(13, 30)
        Me.pnlDetalheEstrangeiros.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.Label12.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 30)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Estrang."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel16)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Location = New System.Drawing.Point(264, 10)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(76, 60)
        Me.Panel5.TabIndex = 1
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.Panel16.Controls.Add(Me.lblNEmApoio)
        Me.Panel16.Controls.Add(Me.pnlDetalheEmApoio)
        Me.Panel16.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel16.Location = New System.Drawing.Point(0, 30)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(76, 30)
        Me.Panel16.TabIndex = 2
        '
        'lblNEmApoio
        '
        Me.lblNEmApoio.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.lblNEmApoio.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblNEmApoio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEmApoio.ForeColor = System.Drawing.Color.White
        Me.lblNEmApoio.Location = New System.Drawing.Point(0, 0)
        Me.lblNEmApoio.Name = "lblNEmApoio"
        Me.lblNEmApoio.Size = New System.Drawing.Size(63, 30)
        Me.lblNEmApoio.TabIndex = 1
        Me.lblNEmApoio.Text = "N.º"
        Me.lblNEmApoio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetalheEmApoio
        '
        Me.pnlDetalheEmApoio.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.pnlDetalheEmApoio.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalheEmApoio.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlDetalheEmApoio.Location = New System.Drawing.Point(63, 0)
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
        Me.Label10.Size = New System.Drawing.Size(76, 30)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Em apoio"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.lblTituloCaracterizacao.Text = "Caracterização da turma"
        Me.lblTituloCaracterizacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DashBoardDiretorTurma
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.PAGroups)
        Me.Size = New System.Drawing.Size(1000, 498)
        Me.Text = "DashBoardDirecao"
        Me.PAGroups.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.PALinhaGrafs2.ResumeLayout(False)
        Me.PALinhaGrafs1.ResumeLayout(False)
        Me.PAAbsentismo.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.PAAteHoje.ResumeLayout(False)
        Me.PAContentAteHoje.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.PATituloAteHoje.ResumeLayout(False)
        Me.PACaracterizacao.ResumeLayout(False)
        Me.PAContentCaracterizacao.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.PATituloCaracterizacao.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PAGroups As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PACaracterizacao As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PAContentCaracterizacao As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel10 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNCEI As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label20 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNAlunos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel9 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNPLNM As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label18 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNNEE As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel8 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblDL54 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label16 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNRapazes As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel7 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNASEA As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label14 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNRepetentes As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNEstrangeiro As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNEmApoio As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PATituloCaracterizacao As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblTituloCaracterizacao As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PAAteHoje As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PAContentAteHoje As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel24 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNFaltasDisciplinares As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label21 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel28 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNRegistosComportamento As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label36 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PATituloAteHoje As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label45 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel13 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNAcessos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel12 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNMarcacoes As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel11 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNFaltasInjustificadas As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel23 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNEnsArticulado As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label47 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel21 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel19 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel20 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label25 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents aspFaltasDisciplinares As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents PAAbsentismo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PALinhaGrafs2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents aspOutrasFaltas As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents aspAusencias As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents PALinhaGrafs1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents aspIndisciplina As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents aspSucessoQSucesso As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents aspSemana As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents aspDisciplina As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents aspGenero As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents Panel14 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel18 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel25 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel22 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel15 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel17 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel16 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalheDL54 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalheNEE As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalheASE As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalheEstrangeiros As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalheEmApoio As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetailsCaract As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalheRep As Gizmox.WebGUI.Forms.Panel
End Class
