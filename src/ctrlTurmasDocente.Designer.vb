<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlTurmasDocente
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblTurmaEscola = New Gizmox.WebGUI.Forms.Label()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.flowPercentagem = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.lblNAlunos = New Gizmox.WebGUI.Forms.Label()
        Me.lblNMulheres = New Gizmox.WebGUI.Forms.Label()
        Me.lblNHomens = New Gizmox.WebGUI.Forms.Label()
        Me.lblNEstrangeiro = New Gizmox.WebGUI.Forms.Label()
        Me.lblPLNM = New Gizmox.WebGUI.Forms.Label()
        Me.lblNNEE = New Gizmox.WebGUI.Forms.Label()
        Me.lblNCEI = New Gizmox.WebGUI.Forms.Label()
        Me.lblNAseA = New Gizmox.WebGUI.Forms.Label()
        Me.lblNAseB = New Gizmox.WebGUI.Forms.Label()
        Me.flowContagem = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.Label17 = New Gizmox.WebGUI.Forms.Label()
        Me.lblPercMulheres = New Gizmox.WebGUI.Forms.Label()
        Me.lblPercHomens = New Gizmox.WebGUI.Forms.Label()
        Me.lblPercEstrangeiro = New Gizmox.WebGUI.Forms.Label()
        Me.lblPercPLNM = New Gizmox.WebGUI.Forms.Label()
        Me.lblPercNEE = New Gizmox.WebGUI.Forms.Label()
        Me.lblPercCEI = New Gizmox.WebGUI.Forms.Label()
        Me.lblPercASEA = New Gizmox.WebGUI.Forms.Label()
        Me.lblPercASEB = New Gizmox.WebGUI.Forms.Label()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.aspAbsentismo = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.aspSucesso = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.FlowLayoutPanel2 = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.lblNRegistoComportamento = New Gizmox.WebGUI.Forms.Label()
        Me.lblNFaltasDisciplinares = New Gizmox.WebGUI.Forms.Label()
        Me.lblNAcoesDisciplinares = New Gizmox.WebGUI.Forms.Label()
        Me.FlowLayoutPanel1 = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.PAInicial = New Gizmox.WebGUI.Forms.Panel()
        Me.btMovePanel = New Gizmox.WebGUI.Forms.Button()
        Me.PADetail = New Gizmox.WebGUI.Forms.Panel()
        Me.aspDetail = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel2.SuspendLayout()
        Me.flowPercentagem.SuspendLayout()
        Me.flowContagem.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.PAInicial.SuspendLayout()
        Me.PADetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(0, 312)
        Me.Panel1.TabIndex = 0
        '
        'lblTurmaEscola
        '
        Me.lblTurmaEscola.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblTurmaEscola.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTurmaEscola.ForeColor = System.Drawing.Color.White
        Me.lblTurmaEscola.Location = New System.Drawing.Point(0, 0)
        Me.lblTurmaEscola.Margin = New Gizmox.WebGUI.Forms.Padding(2, 0, 0, 0)
        Me.lblTurmaEscola.Name = "lblTurmaEscola"
        Me.lblTurmaEscola.Size = New System.Drawing.Size(319, 40)
        Me.lblTurmaEscola.TabIndex = 0
        Me.lblTurmaEscola.Text = "5.º A" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "EB LSD"
        Me.lblTurmaEscola.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.flowPercentagem)
        Me.Panel2.Controls.Add(Me.flowContagem)
        Me.Panel2.Controls.Add(Me.lblTurmaEscola)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(63, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(319, 312)
        Me.Panel2.TabIndex = 0
        '
        'flowPercentagem
        '
        Me.flowPercentagem.Controls.Add(Me.lblNAlunos)
        Me.flowPercentagem.Controls.Add(Me.lblNMulheres)
        Me.flowPercentagem.Controls.Add(Me.lblNHomens)
        Me.flowPercentagem.Controls.Add(Me.lblNEstrangeiro)
        Me.flowPercentagem.Controls.Add(Me.lblPLNM)
        Me.flowPercentagem.Controls.Add(Me.lblNNEE)
        Me.flowPercentagem.Controls.Add(Me.lblNCEI)
        Me.flowPercentagem.Controls.Add(Me.lblNAseA)
        Me.flowPercentagem.Controls.Add(Me.lblNAseB)
        Me.flowPercentagem.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flowPercentagem.Location = New System.Drawing.Point(0, 65)
        Me.flowPercentagem.Name = "flowPercentagem"
        Me.flowPercentagem.Size = New System.Drawing.Size(319, 30)
        Me.flowPercentagem.TabIndex = 0
        '
        'lblNAlunos
        '
        Me.lblNAlunos.BackColor = System.Drawing.Color.Gray
        Me.lblNAlunos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAlunos.ForeColor = System.Drawing.Color.White
        Me.lblNAlunos.Location = New System.Drawing.Point(3, 3)
        Me.lblNAlunos.Margin = New Gizmox.WebGUI.Forms.Padding(3, 3, 0, 0)
        Me.lblNAlunos.Name = "lblNAlunos"
        Me.lblNAlunos.Size = New System.Drawing.Size(30, 20)
        Me.lblNAlunos.TabIndex = 0
        Me.lblNAlunos.Text = "30"
        Me.lblNAlunos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNMulheres
        '
        Me.lblNMulheres.BackColor = System.Drawing.Color.Gray
        Me.lblNMulheres.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNMulheres.ForeColor = System.Drawing.Color.White
        Me.lblNMulheres.Location = New System.Drawing.Point(43, 3)
        Me.lblNMulheres.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblNMulheres.Name = "lblNMulheres"
        Me.lblNMulheres.Size = New System.Drawing.Size(30, 20)
        Me.lblNMulheres.TabIndex = 0
        Me.lblNMulheres.Text = "30"
        Me.lblNMulheres.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNHomens
        '
        Me.lblNHomens.BackColor = System.Drawing.Color.Gray
        Me.lblNHomens.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNHomens.ForeColor = System.Drawing.Color.White
        Me.lblNHomens.Location = New System.Drawing.Point(83, 3)
        Me.lblNHomens.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblNHomens.Name = "lblNHomens"
        Me.lblNHomens.Size = New System.Drawing.Size(30, 20)
        Me.lblNHomens.TabIndex = 0
        Me.lblNHomens.Text = "30"
        Me.lblNHomens.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNEstrangeiro
        '
        Me.lblNEstrangeiro.BackColor = System.Drawing.Color.Gray
        Me.lblNEstrangeiro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEstrangeiro.ForeColor = System.Drawing.Color.White
        Me.lblNEstrangeiro.Location = New System.Drawing.Point(123, 3)
        Me.lblNEstrangeiro.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblNEstrangeiro.Name = "lblNEstrangeiro"
        Me.lblNEstrangeiro.Size = New System.Drawing.Size(30, 20)
        Me.lblNEstrangeiro.TabIndex = 0
        Me.lblNEstrangeiro.Text = "30"
        Me.lblNEstrangeiro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLNM
        '
        Me.lblPLNM.BackColor = System.Drawing.Color.Gray
        Me.lblPLNM.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPLNM.ForeColor = System.Drawing.Color.White
        Me.lblPLNM.Location = New System.Drawing.Point(163, 3)
        Me.lblPLNM.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPLNM.Name = "lblPLNM"
        Me.lblPLNM.Size = New System.Drawing.Size(30, 20)
        Me.lblPLNM.TabIndex = 0
        Me.lblPLNM.Text = "30"
        Me.lblPLNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNNEE
        '
        Me.lblNNEE.BackColor = System.Drawing.Color.Gray
        Me.lblNNEE.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNNEE.ForeColor = System.Drawing.Color.White
        Me.lblNNEE.Location = New System.Drawing.Point(203, 3)
        Me.lblNNEE.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblNNEE.Name = "lblNNEE"
        Me.lblNNEE.Size = New System.Drawing.Size(30, 20)
        Me.lblNNEE.TabIndex = 0
        Me.lblNNEE.Text = "30"
        Me.lblNNEE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNCEI
        '
        Me.lblNCEI.BackColor = System.Drawing.Color.Gray
        Me.lblNCEI.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNCEI.ForeColor = System.Drawing.Color.White
        Me.lblNCEI.Location = New System.Drawing.Point(243, 3)
        Me.lblNCEI.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblNCEI.Name = "lblNCEI"
        Me.lblNCEI.Size = New System.Drawing.Size(30, 20)
        Me.lblNCEI.TabIndex = 0
        Me.lblNCEI.Text = "30"
        Me.lblNCEI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNAseA
        '
        Me.lblNAseA.BackColor = System.Drawing.Color.Gray
        Me.lblNAseA.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAseA.ForeColor = System.Drawing.Color.White
        Me.lblNAseA.Location = New System.Drawing.Point(283, 3)
        Me.lblNAseA.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblNAseA.Name = "lblNAseA"
        Me.lblNAseA.Size = New System.Drawing.Size(30, 20)
        Me.lblNAseA.TabIndex = 0
        Me.lblNAseA.Text = "30"
        Me.lblNAseA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNAseB
        '
        Me.lblNAseB.BackColor = System.Drawing.Color.Gray
        Me.lblNAseB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAseB.ForeColor = System.Drawing.Color.White
        Me.lblNAseB.Location = New System.Drawing.Point(323, 3)
        Me.lblNAseB.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblNAseB.Name = "lblNAseB"
        Me.lblNAseB.Size = New System.Drawing.Size(30, 20)
        Me.lblNAseB.TabIndex = 0
        Me.lblNAseB.Text = "30"
        Me.lblNAseB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'flowContagem
        '
        Me.flowContagem.Controls.Add(Me.Label17)
        Me.flowContagem.Controls.Add(Me.lblPercMulheres)
        Me.flowContagem.Controls.Add(Me.lblPercHomens)
        Me.flowContagem.Controls.Add(Me.lblPercEstrangeiro)
        Me.flowContagem.Controls.Add(Me.lblPercPLNM)
        Me.flowContagem.Controls.Add(Me.lblPercNEE)
        Me.flowContagem.Controls.Add(Me.lblPercCEI)
        Me.flowContagem.Controls.Add(Me.lblPercASEA)
        Me.flowContagem.Controls.Add(Me.lblPercASEB)
        Me.flowContagem.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flowContagem.Location = New System.Drawing.Point(0, 39)
        Me.flowContagem.Name = "flowContagem"
        Me.flowContagem.Size = New System.Drawing.Size(319, 30)
        Me.flowContagem.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(3, 3)
        Me.Label17.Margin = New Gizmox.WebGUI.Forms.Padding(3, 3, 0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(30, 20)
        Me.Label17.TabIndex = 0
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPercMulheres
        '
        Me.lblPercMulheres.BackColor = System.Drawing.Color.DarkGray
        Me.lblPercMulheres.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercMulheres.ForeColor = System.Drawing.Color.White
        Me.lblPercMulheres.Location = New System.Drawing.Point(43, 3)
        Me.lblPercMulheres.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPercMulheres.Name = "lblPercMulheres"
        Me.lblPercMulheres.Size = New System.Drawing.Size(30, 20)
        Me.lblPercMulheres.TabIndex = 0
        Me.lblPercMulheres.Text = "30%"
        Me.lblPercMulheres.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPercHomens
        '
        Me.lblPercHomens.BackColor = System.Drawing.Color.DarkGray
        Me.lblPercHomens.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercHomens.ForeColor = System.Drawing.Color.White
        Me.lblPercHomens.Location = New System.Drawing.Point(83, 3)
        Me.lblPercHomens.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPercHomens.Name = "lblPercHomens"
        Me.lblPercHomens.Size = New System.Drawing.Size(30, 20)
        Me.lblPercHomens.TabIndex = 0
        Me.lblPercHomens.Text = "300%"
        Me.lblPercHomens.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPercEstrangeiro
        '
        Me.lblPercEstrangeiro.BackColor = System.Drawing.Color.DarkGray
        Me.lblPercEstrangeiro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercEstrangeiro.ForeColor = System.Drawing.Color.White
        Me.lblPercEstrangeiro.Location = New System.Drawing.Point(123, 3)
        Me.lblPercEstrangeiro.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPercEstrangeiro.Name = "lblPercEstrangeiro"
        Me.lblPercEstrangeiro.Size = New System.Drawing.Size(30, 20)
        Me.lblPercEstrangeiro.TabIndex = 0
        Me.lblPercEstrangeiro.Text = "30%"
        Me.lblPercEstrangeiro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPercPLNM
        '
        Me.lblPercPLNM.BackColor = System.Drawing.Color.DarkGray
        Me.lblPercPLNM.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercPLNM.ForeColor = System.Drawing.Color.White
        Me.lblPercPLNM.Location = New System.Drawing.Point(163, 3)
        Me.lblPercPLNM.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPercPLNM.Name = "lblPercPLNM"
        Me.lblPercPLNM.Size = New System.Drawing.Size(30, 20)
        Me.lblPercPLNM.TabIndex = 0
        Me.lblPercPLNM.Text = "30%"
        Me.lblPercPLNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPercNEE
        '
        Me.lblPercNEE.BackColor = System.Drawing.Color.DarkGray
        Me.lblPercNEE.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercNEE.ForeColor = System.Drawing.Color.White
        Me.lblPercNEE.Location = New System.Drawing.Point(203, 3)
        Me.lblPercNEE.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPercNEE.Name = "lblPercNEE"
        Me.lblPercNEE.Size = New System.Drawing.Size(30, 20)
        Me.lblPercNEE.TabIndex = 0
        Me.lblPercNEE.Text = "30%"
        Me.lblPercNEE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPercCEI
        '
        Me.lblPercCEI.BackColor = System.Drawing.Color.DarkGray
        Me.lblPercCEI.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercCEI.ForeColor = System.Drawing.Color.White
        Me.lblPercCEI.Location = New System.Drawing.Point(243, 3)
        Me.lblPercCEI.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPercCEI.Name = "lblPercCEI"
        Me.lblPercCEI.Size = New System.Drawing.Size(30, 20)
        Me.lblPercCEI.TabIndex = 0
        Me.lblPercCEI.Text = "30%"
        Me.lblPercCEI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPercASEA
        '
        Me.lblPercASEA.BackColor = System.Drawing.Color.DarkGray
        Me.lblPercASEA.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercASEA.ForeColor = System.Drawing.Color.White
        Me.lblPercASEA.Location = New System.Drawing.Point(283, 3)
        Me.lblPercASEA.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPercASEA.Name = "lblPercASEA"
        Me.lblPercASEA.Size = New System.Drawing.Size(30, 20)
        Me.lblPercASEA.TabIndex = 0
        Me.lblPercASEA.Text = "30%"
        Me.lblPercASEA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPercASEB
        '
        Me.lblPercASEB.BackColor = System.Drawing.Color.DarkGray
        Me.lblPercASEB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercASEB.ForeColor = System.Drawing.Color.White
        Me.lblPercASEB.Location = New System.Drawing.Point(323, 3)
        Me.lblPercASEB.Margin = New Gizmox.WebGUI.Forms.Padding(5, 3, 0, 0)
        Me.lblPercASEB.Name = "lblPercASEB"
        Me.lblPercASEB.Size = New System.Drawing.Size(30, 20)
        Me.lblPercASEB.TabIndex = 0
        Me.lblPercASEB.Text = "30%"
        Me.lblPercASEB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.aspAbsentismo)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(319, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(263, 312)
        Me.Panel3.TabIndex = 1
        '
        'aspAbsentismo
        '
        Me.aspAbsentismo.BackColor = System.Drawing.Color.Black
        Me.aspAbsentismo.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.aspAbsentismo.Location = New System.Drawing.Point(0, 0)
        Me.aspAbsentismo.Name = "aspAbsentismo"
        Me.aspAbsentismo.Path = Nothing
        Me.aspAbsentismo.Size = New System.Drawing.Size(263, 312)
        Me.aspAbsentismo.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.aspSucesso)
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(697, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(262, 312)
        Me.Panel5.TabIndex = 1
        '
        'aspSucesso
        '
        Me.aspSucesso.BackColor = System.Drawing.Color.Black
        Me.aspSucesso.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.aspSucesso.Location = New System.Drawing.Point(0, 0)
        Me.aspSucesso.Name = "aspSucesso"
        Me.aspSucesso.Path = Nothing
        Me.aspSucesso.Size = New System.Drawing.Size(131, 312)
        Me.aspSucesso.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.FlowLayoutPanel2)
        Me.Panel6.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel6.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(597, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(100, 312)
        Me.Panel6.TabIndex = 1
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.lblNRegistoComportamento)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblNFaltasDisciplinares)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblNAcoesDisciplinares)
        Me.FlowLayoutPanel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 26)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(100, 26)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'lblNRegistoComportamento
        '
        Me.lblNRegistoComportamento.BackColor = System.Drawing.Color.Gray
        Me.lblNRegistoComportamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRegistoComportamento.ForeColor = System.Drawing.Color.White
        Me.lblNRegistoComportamento.Location = New System.Drawing.Point(2, 3)
        Me.lblNRegistoComportamento.Margin = New Gizmox.WebGUI.Forms.Padding(2, 3, 0, 0)
        Me.lblNRegistoComportamento.Name = "lblNRegistoComportamento"
        Me.lblNRegistoComportamento.Size = New System.Drawing.Size(30, 20)
        Me.lblNRegistoComportamento.TabIndex = 0
        Me.lblNRegistoComportamento.Text = "30"
        Me.lblNRegistoComportamento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNFaltasDisciplinares
        '
        Me.lblNFaltasDisciplinares.BackColor = System.Drawing.Color.Gray
        Me.lblNFaltasDisciplinares.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFaltasDisciplinares.ForeColor = System.Drawing.Color.White
        Me.lblNFaltasDisciplinares.Location = New System.Drawing.Point(35, 3)
        Me.lblNFaltasDisciplinares.Margin = New Gizmox.WebGUI.Forms.Padding(3, 3, 0, 0)
        Me.lblNFaltasDisciplinares.Name = "lblNFaltasDisciplinares"
        Me.lblNFaltasDisciplinares.Size = New System.Drawing.Size(30, 20)
        Me.lblNFaltasDisciplinares.TabIndex = 0
        Me.lblNFaltasDisciplinares.Text = "30"
        Me.lblNFaltasDisciplinares.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNAcoesDisciplinares
        '
        Me.lblNAcoesDisciplinares.BackColor = System.Drawing.Color.Gray
        Me.lblNAcoesDisciplinares.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAcoesDisciplinares.ForeColor = System.Drawing.Color.White
        Me.lblNAcoesDisciplinares.Location = New System.Drawing.Point(68, 3)
        Me.lblNAcoesDisciplinares.Margin = New Gizmox.WebGUI.Forms.Padding(3, 3, 0, 0)
        Me.lblNAcoesDisciplinares.Name = "lblNAcoesDisciplinares"
        Me.lblNAcoesDisciplinares.Size = New System.Drawing.Size(30, 20)
        Me.lblNAcoesDisciplinares.TabIndex = 0
        Me.lblNAcoesDisciplinares.Text = "30"
        Me.lblNAcoesDisciplinares.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(100, 70)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'PAInicial
        '
        Me.PAInicial.Controls.Add(Me.Panel5)
        Me.PAInicial.Controls.Add(Me.Panel6)
        Me.PAInicial.Controls.Add(Me.Panel3)
        Me.PAInicial.Controls.Add(Me.Panel2)
        Me.PAInicial.Controls.Add(Me.Panel1)
        Me.PAInicial.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.PAInicial.Location = New System.Drawing.Point(0, 0)
        Me.PAInicial.Name = "PAInicial"
        Me.PAInicial.Size = New System.Drawing.Size(945, 132)
        Me.PAInicial.TabIndex = 2
        '
        'btMovePanel
        '
        Me.btMovePanel.BackColor = System.Drawing.Color.Black
        Me.btMovePanel.CustomStyle = "F"
        Me.btMovePanel.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.btMovePanel.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.btMovePanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMovePanel.ForeColor = System.Drawing.Color.White
        Me.btMovePanel.Location = New System.Drawing.Point(945, 0)
        Me.btMovePanel.Name = "btMovePanel"
        Me.btMovePanel.Size = New System.Drawing.Size(15, 132)
        Me.btMovePanel.TabIndex = 3
        Me.btMovePanel.Text = "«"
        '
        'PADetail
        '
        Me.PADetail.Controls.Add(Me.aspDetail)
        Me.PADetail.Location = New System.Drawing.Point(682, 75)
        Me.PADetail.Name = "PADetail"
        Me.PADetail.Size = New System.Drawing.Size(82, 20)
        Me.PADetail.TabIndex = 4
        Me.PADetail.Visible = False
        '
        'aspDetail
        '
        Me.aspDetail.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.aspDetail.Location = New System.Drawing.Point(0, 0)
        Me.aspDetail.Name = "aspDetail"
        Me.aspDetail.Path = Nothing
        Me.aspDetail.Size = New System.Drawing.Size(82, 20)
        Me.aspDetail.TabIndex = 0
        '
        'ctrlTurmasDocente
        '
        Me.Controls.Add(Me.btMovePanel)
        Me.Controls.Add(Me.PAInicial)
        Me.Controls.Add(Me.PADetail)
        Me.Size = New System.Drawing.Size(960, 132)
        Me.Panel2.ResumeLayout(False)
        Me.flowPercentagem.ResumeLayout(False)
        Me.flowContagem.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.PAInicial.ResumeLayout(False)
        Me.PADetail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblTurmaEscola As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents flowPercentagem As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents lblNAlunos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNMulheres As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNHomens As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNEstrangeiro As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPLNM As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNNEE As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNCEI As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNAseA As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNAseB As Gizmox.WebGUI.Forms.Label
    Friend WithEvents flowContagem As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents Label17 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPercMulheres As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPercHomens As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPercEstrangeiro As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPercPLNM As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPercNEE As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPercCEI As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPercASEA As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPercASEB As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents aspAbsentismo As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents aspSucesso As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents FlowLayoutPanel2 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents lblNRegistoComportamento As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNFaltasDisciplinares As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNAcoesDisciplinares As Gizmox.WebGUI.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents PAInicial As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btMovePanel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents PADetail As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents aspDetail As Gizmox.WebGUI.Forms.Hosts.AspPageBox

End Class
