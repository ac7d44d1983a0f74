<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistosComportamento
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New Gizmox.WebGUI.Forms.TableLayoutPanel()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe4 = New Gizmox.WebGUI.Forms.Panel()
        Me.AspPageBox4 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe3 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlSwitch = New Gizmox.WebGUI.Forms.Panel()
        Me.AspPageBox5 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.AspPageBox3 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe2 = New Gizmox.WebGUI.Forms.Panel()
        Me.AspPageBox2 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe1 = New Gizmox.WebGUI.Forms.Panel()
        Me.AspPageBox1 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel7 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel6, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel7, 5, 0)
        Me.TableLayoutPanel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(585, 153)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.pnlDetalhe4)
        Me.Panel4.Controls.Add(Me.AspPageBox4)
        Me.Panel4.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(444, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(141, 153)
        Me.Panel4.TabIndex = 1
        '
        'pnlDetalhe4
        '
        Me.pnlDetalhe4.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe4.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe4.Location = New System.Drawing.Point(121, 5)
        Me.pnlDetalhe4.Name = "pnlDetalhe4"
        Me.pnlDetalhe4.Size = New System.Drawing.Size(15, 15)
        Me.pnlDetalhe4.TabIndex = 0
        '
        'AspPageBox4
        '
        Me.AspPageBox4.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox4.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox4.Name = "AspPageBox4"
        Me.AspPageBox4.Path = Nothing
        Me.AspPageBox4.Size = New System.Drawing.Size(141, 153)
        Me.AspPageBox4.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlDetalhe3)
        Me.Panel1.Controls.Add(Me.pnlSwitch)
        Me.Panel1.Controls.Add(Me.AspPageBox5)
        Me.Panel1.Controls.Add(Me.AspPageBox3)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(296, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(138, 153)
        Me.Panel1.TabIndex = 0
        '
        'pnlDetalhe3
        '
        Me.pnlDetalhe3.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe3.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe3.Location = New System.Drawing.Point(118, 5)
        Me.pnlDetalhe3.Name = "pnlDetalhe3"
        Me.pnlDetalhe3.Size = New System.Drawing.Size(15, 15)
        Me.pnlDetalhe3.TabIndex = 0
        '
        'pnlSwitch
        '
        Me.pnlSwitch.Location = New System.Drawing.Point(103, 7)
        Me.pnlSwitch.Name = "pnlSwitch"
        Me.pnlSwitch.Size = New System.Drawing.Size(25, 25)
        Me.pnlSwitch.TabIndex = 1
        '
        'AspPageBox5
        '
        Me.AspPageBox5.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox5.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox5.Name = "AspPageBox5"
        Me.AspPageBox5.Path = Nothing
        Me.AspPageBox5.Size = New System.Drawing.Size(138, 153)
        Me.AspPageBox5.TabIndex = 0
        '
        'AspPageBox3
        '
        Me.AspPageBox3.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox3.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox3.Name = "AspPageBox3"
        Me.AspPageBox3.Path = Nothing
        Me.AspPageBox3.Size = New System.Drawing.Size(138, 153)
        Me.AspPageBox3.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnlDetalhe2)
        Me.Panel3.Controls.Add(Me.AspPageBox2)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(148, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(138, 153)
        Me.Panel3.TabIndex = 1
        '
        'pnlDetalhe2
        '
        Me.pnlDetalhe2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe2.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe2.Location = New System.Drawing.Point(118, 5)
        Me.pnlDetalhe2.Name = "pnlDetalhe2"
        Me.pnlDetalhe2.Size = New System.Drawing.Size(15, 15)
        Me.pnlDetalhe2.TabIndex = 0
        '
        'AspPageBox2
        '
        Me.AspPageBox2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox2.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox2.Name = "AspPageBox2"
        Me.AspPageBox2.Path = Nothing
        Me.AspPageBox2.Size = New System.Drawing.Size(138, 153)
        Me.AspPageBox2.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlDetalhe1)
        Me.Panel2.Controls.Add(Me.AspPageBox1)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(138, 153)
        Me.Panel2.TabIndex = 1
        '
        'pnlDetalhe1
        '
        Me.pnlDetalhe1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe1.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe1.Location = New System.Drawing.Point(118, 5)
        Me.pnlDetalhe1.Name = "pnlDetalhe1"
        Me.pnlDetalhe1.Size = New System.Drawing.Size(15, 15)
        Me.pnlDetalhe1.TabIndex = 0
        '
        'AspPageBox1
        '
        Me.AspPageBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox1.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox1.Name = "AspPageBox1"
        Me.AspPageBox1.Path = Nothing
        Me.AspPageBox1.Size = New System.Drawing.Size(138, 153)
        Me.AspPageBox1.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(138, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(10, 153)
        Me.Panel5.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(286, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(10, 153)
        Me.Panel6.TabIndex = 0
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(434, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(10, 153)
        Me.Panel7.TabIndex = 0
        '
        'RegistosComportamento
        '
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Size = New System.Drawing.Size(585, 153)
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As Gizmox.WebGUI.Forms.TableLayoutPanel
    Friend WithEvents AspPageBox1 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents AspPageBox3 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents AspPageBox2 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents AspPageBox4 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents AspPageBox5 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents pnlSwitch As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel7 As Gizmox.WebGUI.Forms.Panel

End Class
