<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Estrangeiros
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
        Me.pnlListaNacionalidades = New Gizmox.WebGUI.Forms.Panel()
        Me.AspPageBox1 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNumNacionalides = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlListaNacionalidades
        '
        Me.pnlListaNacionalidades.AutoScroll = True
        Me.pnlListaNacionalidades.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.pnlListaNacionalidades.DockPadding.Left = 5
        Me.pnlListaNacionalidades.Location = New System.Drawing.Point(528, 0)
        Me.pnlListaNacionalidades.Name = "pnlListaNacionalidades"
        Me.pnlListaNacionalidades.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.pnlListaNacionalidades.Size = New System.Drawing.Size(200, 291)
        Me.pnlListaNacionalidades.TabIndex = 1
        '
        'AspPageBox1
        '
        Me.AspPageBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.AspPageBox1.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox1.Name = "AspPageBox1"
        Me.AspPageBox1.Path = Nothing
        Me.AspPageBox1.Size = New System.Drawing.Size(528, 185)
        Me.AspPageBox1.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.AspPageBox1)
        Me.Panel1.Controls.Add(Me.lblNumNacionalides)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(528, 210)
        Me.Panel1.TabIndex = 3
        '
        'lblNumNacionalides
        '
        Me.lblNumNacionalides.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.lblNumNacionalides.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumNacionalides.ForeColor = System.Drawing.Color.White
        Me.lblNumNacionalides.Location = New System.Drawing.Point(0, 185)
        Me.lblNumNacionalides.Name = "lblNumNacionalides"
        Me.lblNumNacionalides.Size = New System.Drawing.Size(528, 25)
        Me.lblNumNacionalides.TabIndex = 0
        Me.lblNumNacionalides.Text = "..."
        Me.lblNumNacionalides.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Estrangeiros
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlListaNacionalidades)
        Me.DockPadding.Right = 18
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 18, 0)
        Me.Size = New System.Drawing.Size(746, 210)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlListaNacionalidades As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents AspPageBox1 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblNumNacionalides As Gizmox.WebGUI.Forms.Label
End Class
