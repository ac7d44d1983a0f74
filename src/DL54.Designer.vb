<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DL54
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New Gizmox.WebGUI.Forms.TableLayoutPanel()
        Me.AspPageBox1 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.AspPageBox2 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.AspPageBox3 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.TableLayoutPanel2 = New Gizmox.WebGUI.Forms.TableLayoutPanel()
        Me.pnlRPT = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlPEI = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlPIT = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe3 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(639, 206)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'AspPageBox1
        '
        Me.AspPageBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.AspPageBox1.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox1.Name = "AspPageBox1"
        Me.AspPageBox1.Path = Nothing
        Me.AspPageBox1.Size = New System.Drawing.Size(172, 206)
        Me.AspPageBox1.TabIndex = 0
        '
        'AspPageBox2
        '
        Me.AspPageBox2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.AspPageBox2.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox2.Name = "AspPageBox2"
        Me.AspPageBox2.Path = Nothing
        Me.AspPageBox2.Size = New System.Drawing.Size(173, 206)
        Me.AspPageBox2.TabIndex = 0
        '
        'AspPageBox3
        '
        Me.AspPageBox3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.AspPageBox3.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox3.Name = "AspPageBox3"
        Me.AspPageBox3.Path = Nothing
        Me.AspPageBox3.Size = New System.Drawing.Size(174, 206)
        Me.AspPageBox3.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.pnlRPT, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pnlPEI, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.pnlPIT, 0, 2)
        Me.TableLayoutPanel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(100, 206)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'pnlRPT
        '
        Me.pnlRPT.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlRPT.Location = New System.Drawing.Point(0, 0)
        Me.pnlRPT.Name = "pnlRPT"
        Me.pnlRPT.Size = New System.Drawing.Size(100, 68)
        Me.pnlRPT.TabIndex = 0
        '
        'pnlPEI
        '
        Me.pnlPEI.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlPEI.Location = New System.Drawing.Point(0, 68)
        Me.pnlPEI.Name = "pnlPEI"
        Me.pnlPEI.Size = New System.Drawing.Size(100, 68)
        Me.pnlPEI.TabIndex = 0
        '
        'pnlPIT
        '
        Me.pnlPIT.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlPIT.Location = New System.Drawing.Point(0, 136)
        Me.pnlPIT.Name = "pnlPIT"
        Me.pnlPIT.Size = New System.Drawing.Size(100, 70)
        Me.pnlPIT.TabIndex = 0
        '
        'pnlDetalhe1
        '
        Me.pnlDetalhe1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe1.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe1.Location = New System.Drawing.Point(152, 6)
        Me.pnlDetalhe1.Name = "pnlDetalhe1"
        Me.pnlDetalhe1.Size = New System.Drawing.Size(15, 15)
        Me.pnlDetalhe1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlDetalhe1)
        Me.Panel1.Controls.Add(Me.AspPageBox1)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(100, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(172, 206)
        Me.Panel1.TabIndex = 1
        '
        'pnlDetalhe2
        '
        Me.pnlDetalhe2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe2.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe2.Location = New System.Drawing.Point(152, 6)
        Me.pnlDetalhe2.Name = "pnlDetalhe2"
        Me.pnlDetalhe2.Size = New System.Drawing.Size(15, 15)
        Me.pnlDetalhe2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnlDetalhe2)
        Me.Panel3.Controls.Add(Me.AspPageBox2)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(282, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(173, 206)
        Me.Panel3.TabIndex = 1
        '
        'pnlDetalhe3
        '
        Me.pnlDetalhe3.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe3.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe3.Location = New System.Drawing.Point(154, 6)
        Me.pnlDetalhe3.Name = "pnlDetalhe3"
        Me.pnlDetalhe3.Size = New System.Drawing.Size(15, 15)
        Me.pnlDetalhe3.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.pnlDetalhe3)
        Me.Panel5.Controls.Add(Me.AspPageBox3)
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(465, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(174, 206)
        Me.Panel5.TabIndex = 1
        '
        'DL54
        '
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DockPadding.Right = 18
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 18, 0)
        Me.Size = New System.Drawing.Size(657, 206)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As Gizmox.WebGUI.Forms.TableLayoutPanel
    Friend WithEvents AspPageBox3 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents AspPageBox2 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents AspPageBox1 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents TableLayoutPanel2 As Gizmox.WebGUI.Forms.TableLayoutPanel
    Friend WithEvents pnlRPT As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlPEI As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlPIT As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe3 As Gizmox.WebGUI.Forms.Panel
End Class
