<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JShowDash
    Inherits Gizmox.WebGUI.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.cmbTipo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.ckbNaoMostrarMais = New Gizmox.WebGUI.Forms.CheckBox()
        Me.lblMinimizar = New Gizmox.WebGUI.Forms.Label()
        Me.PALoading = New Gizmox.WebGUI.Forms.Panel()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.logoLoading = New Gizmox.WebGUI.Forms.Panel()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.PaContent = New Gizmox.WebGUI.Forms.Panel()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel1.SuspendLayout()
        Me.PALoading.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.cmbTipo)
        Me.Panel1.Controls.Add(Me.ckbNaoMostrarMais)
        Me.Panel1.Controls.Add(Me.lblMinimizar)
        Me.Panel1.Controls.Add(Me.PALoading)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 30)
        Me.Panel1.TabIndex = 0
        '
        'cmbTipo
        '
        Me.cmbTipo.AllowDrag = False
        Me.cmbTipo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Location = New System.Drawing.Point(101, 4)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(228, 21)
        Me.cmbTipo.TabIndex = 3
        '
        'ckbNaoMostrarMais
        '
        Me.ckbNaoMostrarMais.BackColor = System.Drawing.Color.Transparent
        Me.ckbNaoMostrarMais.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.ckbNaoMostrarMais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbNaoMostrarMais.ForeColor = System.Drawing.Color.White
        Me.ckbNaoMostrarMais.Location = New System.Drawing.Point(793, 0)
        Me.ckbNaoMostrarMais.Name = "ckbNaoMostrarMais"
        Me.ckbNaoMostrarMais.Size = New System.Drawing.Size(126, 30)
        Me.ckbNaoMostrarMais.TabIndex = 1
        Me.ckbNaoMostrarMais.Text = "Não exibir ao entrar"
        '
        'lblMinimizar
        '
        Me.lblMinimizar.BackColor = System.Drawing.Color.Transparent
        Me.lblMinimizar.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblMinimizar.CustomTemplate = "Minimizar"
        Me.lblMinimizar.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblMinimizar.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinimizar.ForeColor = System.Drawing.Color.White
        Me.lblMinimizar.Location = New System.Drawing.Point(919, 0)
        Me.lblMinimizar.Name = "lblMinimizar"
        Me.lblMinimizar.Size = New System.Drawing.Size(81, 30)
        Me.lblMinimizar.TabIndex = 0
        Me.lblMinimizar.Text = "Minimizar"
        Me.lblMinimizar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblMinimizar, "Minimizar")
        '
        'PALoading
        '
        Me.PALoading.BackColor = System.Drawing.Color.Transparent
        Me.PALoading.Controls.Add(Me.Label3)
        Me.PALoading.Controls.Add(Me.logoLoading)
        Me.PALoading.Location = New System.Drawing.Point(460, 0)
        Me.PALoading.Name = "PALoading"
        Me.PALoading.Size = New System.Drawing.Size(324, 30)
        Me.PALoading.TabIndex = 2
        Me.PALoading.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(294, 30)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Os seus dados estão a ser carregados, por favor aguarde."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'logoLoading
        '
        Me.logoLoading.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.logoLoading.Location = New System.Drawing.Point(294, 0)
        Me.logoLoading.Margin = New Gizmox.WebGUI.Forms.Padding(0, 1, 1, 1)
        Me.logoLoading.Name = "logoLoading"
        Me.logoLoading.Size = New System.Drawing.Size(30, 30)
        Me.logoLoading.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(96, 30)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Dashboard"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaContent
        '
        Me.PaContent.BackColor = System.Drawing.Color.Transparent
        Me.PaContent.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PaContent.Location = New System.Drawing.Point(0, 30)
        Me.PaContent.Name = "PaContent"
        Me.PaContent.Size = New System.Drawing.Size(1000, 470)
        Me.PaContent.TabIndex = 0
        '
        'JShowDash
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.Controls.Add(Me.PaContent)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(1000, 500)
        Me.Text = "JShowDash"
        Me.Panel1.ResumeLayout(False)
        Me.PALoading.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PaContent As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ckbNaoMostrarMais As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents PALoading As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents logoLoading As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblMinimizar As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents cmbTipo As Gizmox.WebGUI.Forms.ComboBox
End Class
