<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LinhaEscola
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblTitulo1 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo2 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo3 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo4 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo5 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo6 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo7 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo8 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo9 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo10 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo11 = New Gizmox.WebGUI.Forms.Label()
        Me.lblTitulo12 = New Gizmox.WebGUI.Forms.Label()
        Me.lblNomeEscola = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTitulo1
        '
        Me.lblTitulo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblTitulo1.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo1.ForeColor = System.Drawing.Color.White
        Me.lblTitulo1.Location = New System.Drawing.Point(139, 0)
        Me.lblTitulo1.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo1.Name = "lblTitulo1"
        Me.lblTitulo1.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo1.TabIndex = 0
        Me.lblTitulo1.Text = "1.º Ano"
        Me.lblTitulo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo2
        '
        Me.lblTitulo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblTitulo2.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo2.ForeColor = System.Drawing.Color.White
        Me.lblTitulo2.Location = New System.Drawing.Point(221, 0)
        Me.lblTitulo2.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo2.Name = "lblTitulo2"
        Me.lblTitulo2.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo2.TabIndex = 0
        Me.lblTitulo2.Text = "2.º Ano"
        Me.lblTitulo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo3
        '
        Me.lblTitulo3.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblTitulo3.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo3.ForeColor = System.Drawing.Color.White
        Me.lblTitulo3.Location = New System.Drawing.Point(303, 0)
        Me.lblTitulo3.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo3.Name = "lblTitulo3"
        Me.lblTitulo3.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo3.TabIndex = 0
        Me.lblTitulo3.Text = "3.º Ano"
        Me.lblTitulo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo4
        '
        Me.lblTitulo4.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblTitulo4.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo4.ForeColor = System.Drawing.Color.White
        Me.lblTitulo4.Location = New System.Drawing.Point(385, 0)
        Me.lblTitulo4.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo4.Name = "lblTitulo4"
        Me.lblTitulo4.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo4.TabIndex = 0
        Me.lblTitulo4.Text = "4.º Ano"
        Me.lblTitulo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo5
        '
        Me.lblTitulo5.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.lblTitulo5.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo5.ForeColor = System.Drawing.Color.White
        Me.lblTitulo5.Location = New System.Drawing.Point(467, 0)
        Me.lblTitulo5.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo5.Name = "lblTitulo5"
        Me.lblTitulo5.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo5.TabIndex = 0
        Me.lblTitulo5.Text = "5.º Ano"
        Me.lblTitulo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo6
        '
        Me.lblTitulo6.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.lblTitulo6.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo6.ForeColor = System.Drawing.Color.White
        Me.lblTitulo6.Location = New System.Drawing.Point(549, 0)
        Me.lblTitulo6.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo6.Name = "lblTitulo6"
        Me.lblTitulo6.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo6.TabIndex = 0
        Me.lblTitulo6.Text = "6.º Ano"
        Me.lblTitulo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo7
        '
        Me.lblTitulo7.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lblTitulo7.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo7.ForeColor = System.Drawing.Color.White
        Me.lblTitulo7.Location = New System.Drawing.Point(631, 0)
        Me.lblTitulo7.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo7.Name = "lblTitulo7"
        Me.lblTitulo7.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo7.TabIndex = 0
        Me.lblTitulo7.Text = "7.º Ano"
        Me.lblTitulo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo8
        '
        Me.lblTitulo8.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lblTitulo8.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo8.ForeColor = System.Drawing.Color.White
        Me.lblTitulo8.Location = New System.Drawing.Point(713, 0)
        Me.lblTitulo8.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo8.Name = "lblTitulo8"
        Me.lblTitulo8.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo8.TabIndex = 0
        Me.lblTitulo8.Text = "8.º Ano"
        Me.lblTitulo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo9
        '
        Me.lblTitulo9.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lblTitulo9.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo9.ForeColor = System.Drawing.Color.White
        Me.lblTitulo9.Location = New System.Drawing.Point(795, 0)
        Me.lblTitulo9.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo9.Name = "lblTitulo9"
        Me.lblTitulo9.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo9.TabIndex = 0
        Me.lblTitulo9.Text = "9.º Ano"
        Me.lblTitulo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo10
        '
        Me.lblTitulo10.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTitulo10.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo10.ForeColor = System.Drawing.Color.White
        Me.lblTitulo10.Location = New System.Drawing.Point(877, 0)
        Me.lblTitulo10.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo10.Name = "lblTitulo10"
        Me.lblTitulo10.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo10.TabIndex = 0
        Me.lblTitulo10.Text = "10.º Ano"
        Me.lblTitulo10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo11
        '
        Me.lblTitulo11.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTitulo11.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo11.ForeColor = System.Drawing.Color.White
        Me.lblTitulo11.Location = New System.Drawing.Point(959, 0)
        Me.lblTitulo11.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo11.Name = "lblTitulo11"
        Me.lblTitulo11.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo11.TabIndex = 0
        Me.lblTitulo11.Text = "11.º Ano"
        Me.lblTitulo11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo12
        '
        Me.lblTitulo12.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTitulo12.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblTitulo12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo12.ForeColor = System.Drawing.Color.White
        Me.lblTitulo12.Location = New System.Drawing.Point(1041, 0)
        Me.lblTitulo12.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 3, 0)
        Me.lblTitulo12.Name = "lblTitulo12"
        Me.lblTitulo12.Size = New System.Drawing.Size(85, 20)
        Me.lblTitulo12.TabIndex = 0
        Me.lblTitulo12.Text = "12.º Ano"
        Me.lblTitulo12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNomeEscola
        '
        Me.lblNomeEscola.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblNomeEscola.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeEscola.ForeColor = System.Drawing.Color.White
        Me.lblNomeEscola.Location = New System.Drawing.Point(0, 0)
        Me.lblNomeEscola.Name = "lblNomeEscola"
        Me.lblNomeEscola.Size = New System.Drawing.Size(354, 20)
        Me.lblNomeEscola.TabIndex = 0
        Me.lblNomeEscola.Text = "Nome escola"
        Me.lblNomeEscola.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinhaEscola
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.Controls.Add(Me.lblTitulo12)
        Me.Controls.Add(Me.lblTitulo11)
        Me.Controls.Add(Me.lblTitulo10)
        Me.Controls.Add(Me.lblTitulo9)
        Me.Controls.Add(Me.lblTitulo8)
        Me.Controls.Add(Me.lblTitulo7)
        Me.Controls.Add(Me.lblTitulo6)
        Me.Controls.Add(Me.lblTitulo5)
        Me.Controls.Add(Me.lblTitulo4)
        Me.Controls.Add(Me.lblTitulo3)
        Me.Controls.Add(Me.lblTitulo2)
        Me.Controls.Add(Me.lblTitulo1)
        Me.Controls.Add(Me.lblNomeEscola)
        Me.Size = New System.Drawing.Size(1123, 20)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitulo1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTitulo12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNomeEscola As Gizmox.WebGUI.Forms.Label

End Class
