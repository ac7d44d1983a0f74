<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fornecedor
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
    'You can modify it using the Gizmox WebGUI Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.PanelGeral = New Gizmox.WebGUI.Forms.Panel
        Me.PanelFonteFinanciamento = New Gizmox.WebGUI.Forms.Panel
        Me.PanelRubrica = New Gizmox.WebGUI.Forms.Panel
        Me.PanelDisponivel = New Gizmox.WebGUI.Forms.Panel
        Me.PanelAnalogo = New Gizmox.WebGUI.Forms.Panel
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 20.0!)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(550, 35)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Fornecedor"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelGeral
        '
        Me.PanelGeral.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Red)
        Me.PanelGeral.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.PanelGeral.Location = New System.Drawing.Point(0, 35)
        Me.PanelGeral.Name = "PanelGeral"
        Me.PanelGeral.Size = New System.Drawing.Size(550, 470)
        Me.PanelGeral.TabIndex = 1
        '
        'PanelFonteFinanciamento
        '
        Me.PanelFonteFinanciamento.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Red)
        Me.PanelFonteFinanciamento.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.PanelFonteFinanciamento.Location = New System.Drawing.Point(0, 505)
        Me.PanelFonteFinanciamento.Name = "PanelFonteFinanciamento"
        Me.PanelFonteFinanciamento.Size = New System.Drawing.Size(550, 470)
        Me.PanelFonteFinanciamento.TabIndex = 3
        '
        'PanelRubrica
        '
        Me.PanelRubrica.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Red)
        Me.PanelRubrica.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.PanelRubrica.Location = New System.Drawing.Point(0, 975)
        Me.PanelRubrica.Name = "PanelRubrica"
        Me.PanelRubrica.Size = New System.Drawing.Size(550, 470)
        Me.PanelRubrica.TabIndex = 3
        '
        'PanelDisponivel
        '
        Me.PanelDisponivel.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Red)
        Me.PanelDisponivel.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.PanelDisponivel.Location = New System.Drawing.Point(0, 1445)
        Me.PanelDisponivel.Name = "PanelDisponivel"
        Me.PanelDisponivel.Size = New System.Drawing.Size(550, 470)
        Me.PanelDisponivel.TabIndex = 3
        '
        'PanelAnalogo
        '
        Me.PanelAnalogo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Red)
        Me.PanelAnalogo.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.PanelAnalogo.Location = New System.Drawing.Point(0, 1915)
        Me.PanelAnalogo.Name = "PanelAnalogo"
        Me.PanelAnalogo.Size = New System.Drawing.Size(550, 470)
        Me.PanelAnalogo.TabIndex = 3
        '
        'Fornecedor
        '
        Me.Controls.Add(Me.PanelAnalogo)
        Me.Controls.Add(Me.PanelDisponivel)
        Me.Controls.Add(Me.PanelRubrica)
        Me.Controls.Add(Me.PanelFonteFinanciamento)
        Me.Controls.Add(Me.PanelGeral)
        Me.Controls.Add(Me.Label1)
        Me.Location = New System.Drawing.Point(0, -217)
        Me.Size = New System.Drawing.Size(550, 2461)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PanelGeral As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PanelFonteFinanciamento As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PanelRubrica As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PanelDisponivel As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PanelAnalogo As Gizmox.WebGUI.Forms.Panel

End Class
