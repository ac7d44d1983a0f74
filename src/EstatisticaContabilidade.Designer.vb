Imports Microsoft.VisualBasic
Imports System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EstatisticaContabilidade
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl
        Me.tpOrcamento = New Gizmox.WebGUI.Forms.TabPage
        Me.tpReceita = New Gizmox.WebGUI.Forms.TabPage
        Me.tpDespesa = New Gizmox.WebGUI.Forms.TabPage
        Me.tpFornecedor = New Gizmox.WebGUI.Forms.TabPage
        Me.tpSaldo = New Gizmox.WebGUI.Forms.TabPage
        Me.ctrOrcamento = New Orcamento()
        Me.ctrReceita = New Receita()
        Me.ctrDespesa = New Despesa()
        Me.ctrFornecedor = New Fornecedor()
        Me.ctrSaldo = New Saldo()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpOrcamento.SuspendLayout()
        Me.tpReceita.SuspendLayout()
        Me.tpDespesa.SuspendLayout()
        Me.tpFornecedor.SuspendLayout()
        Me.tpSaldo.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpOrcamento)
        Me.TabControl1.Controls.Add(Me.tpReceita)
        Me.TabControl1.Controls.Add(Me.tpDespesa)
        Me.TabControl1.Controls.Add(Me.tpFornecedor)
        Me.TabControl1.Controls.Add(Me.tpSaldo)
        Me.TabControl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1000, 8280)
        Me.TabControl1.TabIndex = 1
        '
        'tpOrcamento
        '
        Me.tpOrcamento.Controls.Add(Me.ctrOrcamento)
        Me.tpOrcamento.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tpOrcamento.Location = New System.Drawing.Point(0, 0)
        Me.tpOrcamento.Name = "tpOrcamento"
        Me.tpOrcamento.Size = New System.Drawing.Size(992, 8254)
        Me.tpOrcamento.TabIndex = 0
        Me.tpOrcamento.Text = "Orçamento"
        '
        'tpReceita
        '
        Me.tpReceita.Controls.Add(Me.ctrReceita)
        Me.tpReceita.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tpReceita.Location = New System.Drawing.Point(0, 0)
        Me.tpReceita.Name = "tpReceita"
        Me.tpReceita.Size = New System.Drawing.Size(992, 8254)
        Me.tpReceita.TabIndex = 1
        Me.tpReceita.Text = "Receita"
        '
        'tpDespesa
        '
        Me.tpDespesa.Controls.Add(Me.ctrDespesa)
        Me.tpDespesa.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tpDespesa.Location = New System.Drawing.Point(0, 0)
        Me.tpDespesa.Name = "tpDespesa"
        Me.tpDespesa.Size = New System.Drawing.Size(992, 8254)
        Me.tpDespesa.TabIndex = 2
        Me.tpDespesa.Text = "Despesa"
        '
        'tpFornecedor
        '
        Me.tpFornecedor.Controls.Add(Me.ctrFornecedor)
        Me.tpFornecedor.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tpFornecedor.Location = New System.Drawing.Point(0, 0)
        Me.tpFornecedor.Name = "tpFornecedor"
        Me.tpFornecedor.Size = New System.Drawing.Size(992, 8254)
        Me.tpFornecedor.TabIndex = 3
        Me.tpFornecedor.Text = "Fornecedor"
        '
        'tpSaldo
        '
        Me.tpSaldo.Controls.Add(Me.ctrSaldo)
        Me.tpSaldo.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tpSaldo.Location = New System.Drawing.Point(0, 0)
        Me.tpSaldo.Name = "tpSaldo"
        Me.tpSaldo.Size = New System.Drawing.Size(992, 8254)
        Me.tpSaldo.TabIndex = 4
        Me.tpSaldo.Text = "Saldo"
        '
        'ctrOrcamento
        '
        Me.ctrOrcamento.AutoScroll = True
        Me.ctrOrcamento.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ctrOrcamento.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ctrOrcamento.Location = New System.Drawing.Point(0, 0)
        Me.ctrOrcamento.Name = "ctrOrcamento"
        Me.ctrOrcamento.Size = New System.Drawing.Size(992, 8254)
        Me.ctrOrcamento.TabIndex = 0
        '
        'ctrReceita
        '
        Me.ctrReceita.AutoScroll = True
        Me.ctrReceita.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ctrReceita.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ctrReceita.Location = New System.Drawing.Point(0, 0)
        Me.ctrReceita.Name = "ctrReceita"
        Me.ctrReceita.Size = New System.Drawing.Size(992, 8254)
        Me.ctrReceita.TabIndex = 0
        '
        'ctrDespesa
        '
        Me.ctrDespesa.AutoScroll = True
        Me.ctrDespesa.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ctrDespesa.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ctrDespesa.Location = New System.Drawing.Point(0, 0)
        Me.ctrDespesa.Name = "ctrDespesa"
        Me.ctrDespesa.Size = New System.Drawing.Size(992, 8254)
        Me.ctrDespesa.TabIndex = 0
        '
        'ctrFornecedor
        '
        Me.ctrFornecedor.AutoScroll = True
        Me.ctrFornecedor.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ctrFornecedor.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ctrFornecedor.Location = New System.Drawing.Point(0, 0)
        Me.ctrFornecedor.Name = "ctrFornecedor"
        Me.ctrFornecedor.Size = New System.Drawing.Size(992, 8254)
        Me.ctrFornecedor.TabIndex = 0
        '
        'ctrSaldo
        '
        Me.ctrSaldo.AutoScroll = True
        Me.ctrSaldo.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ctrSaldo.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ctrSaldo.Location = New System.Drawing.Point(0, 0)
        Me.ctrSaldo.Name = "ctrSaldo"
        Me.ctrSaldo.Size = New System.Drawing.Size(992, 8254)
        Me.ctrSaldo.TabIndex = 0
        '
        'EstatisticaContabilidade
        '
        Me.AutoSize = True
        Me.Controls.Add(Me.TabControl1)
        Me.Size = New System.Drawing.Size(1000, 8280)
        Me.Text = "DashBoardDirecao"
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpOrcamento.ResumeLayout(False)
        Me.tpReceita.ResumeLayout(False)
        Me.tpDespesa.ResumeLayout(False)
        Me.tpFornecedor.ResumeLayout(False)
        Me.tpSaldo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents tpOrcamento As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents tpReceita As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents tpDespesa As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents tpFornecedor As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents tpSaldo As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ctrOrcamento As Orcamento
    Friend WithEvents ctrReceita As Receita
    Friend WithEvents ctrDespesa As Despesa
    Friend WithEvents ctrFornecedor As Fornecedor
    Friend WithEvents ctrSaldo As Saldo
End Class
