<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NEE
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblRedutor = New Gizmox.WebGUI.Forms.Label()
        Me.Label18 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel9 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNRedutor = New Gizmox.WebGUI.Forms.Label()
        Me.Label22 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel16 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel9.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblRedutor
        '
        Me.lblRedutor.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.lblRedutor.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblRedutor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRedutor.ForeColor = System.Drawing.Color.White
        Me.lblRedutor.Location = New System.Drawing.Point(0, 30)
        Me.lblRedutor.Name = "lblRedutor"
        Me.lblRedutor.Size = New System.Drawing.Size(202, 30)
        Me.lblRedutor.TabIndex = 1
        Me.lblRedutor.Text = "N.º"
        Me.lblRedutor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label18.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(202, 30)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Redutores"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.lblRedutor)
        Me.Panel9.Controls.Add(Me.Label18)
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(202, 60)
        Me.Panel9.TabIndex = 1
        '
        'lblNRedutor
        '
        Me.lblNRedutor.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.lblNRedutor.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblNRedutor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRedutor.ForeColor = System.Drawing.Color.White
        Me.lblNRedutor.Location = New System.Drawing.Point(0, 35)
        Me.lblNRedutor.Name = "lblNRedutor"
        Me.lblNRedutor.Size = New System.Drawing.Size(198, 30)
        Me.lblNRedutor.TabIndex = 1
        Me.lblNRedutor.Text = "N.º"
        Me.lblNRedutor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.Label22.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(198, 30)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Não redutores"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.lblNRedutor)
        Me.Panel16.Controls.Add(Me.Label22)
        Me.Panel16.Location = New System.Drawing.Point(211, 0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(198, 60)
        Me.Panel16.TabIndex = 1
        '
        'NEE
        '
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.Panel9)
        Me.Size = New System.Drawing.Size(439, 66)
        Me.Panel9.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblRedutor As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label18 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel9 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNRedutor As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label22 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel16 As Gizmox.WebGUI.Forms.Panel
End Class
