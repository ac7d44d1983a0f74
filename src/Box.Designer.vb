<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Box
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
        Me.lblValor = New Gizmox.WebGUI.Forms.Label()
        Me.lblLegenda = New Gizmox.WebGUI.Forms.Label()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel3.SuspendLayout
        Me.SuspendLayout
        '
        'lblValor
        '
        Me.lblValor.BackColor = System.Drawing.Color.FromArgb(CType(CType(103,Byte),Integer), CType(CType(39,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.lblValor.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblValor.ForeColor = System.Drawing.Color.White
        Me.lblValor.Location = New System.Drawing.Point(0, 35)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(86, 23)
        Me.lblValor.TabIndex = 1
        Me.lblValor.Text = "N.º"
        Me.lblValor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegenda
        '
        Me.lblLegenda.BackColor = System.Drawing.Color.FromArgb(CType(CType(96,Byte),Integer), CType(CType(2,Byte),Integer), CType(CType(109,Byte),Integer))
        Me.lblLegenda.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblLegenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblLegenda.ForeColor = System.Drawing.Color.White
        Me.lblLegenda.Location = New System.Drawing.Point(0, 0)
        Me.lblLegenda.Name = "lblLegenda"
        Me.lblLegenda.Size = New System.Drawing.Size(86, 30)
        Me.lblLegenda.TabIndex = 0
        Me.lblLegenda.Text = "Rapazes"
        Me.lblLegenda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblValor)
        Me.Panel3.Controls.Add(Me.lblLegenda)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(86, 60)
        Me.Panel3.TabIndex = 1
        '
        'Box
        '
        Me.Controls.Add(Me.Panel3)
        Me.Size = New System.Drawing.Size(86, 60)
        Me.Panel3.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents lblValor As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblLegenda As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
End Class
