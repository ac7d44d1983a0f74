<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Repetentes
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
        Me.TableLayoutPanel1 = New Gizmox.WebGUI.Forms.TableLayoutPanel()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe2 = New Gizmox.WebGUI.Forms.Panel()
        Me.AspPageBox2 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDetalhe1 = New Gizmox.WebGUI.Forms.Panel()
        Me.AspPageBox1 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.AddRange(New Gizmox.WebGUI.Forms.ColumnStyle() {New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 33.33185!), New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 10.0!), New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 66.66815!)})
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 0, 0)
        Me.TableLayoutPanel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.AddRange(New Gizmox.WebGUI.Forms.RowStyle() {New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!)})
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(876, 253)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnlDetalhe2)
        Me.Panel3.Controls.Add(Me.AspPageBox2)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(298, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(578, 253)
        Me.Panel3.TabIndex = 0
        '
        'pnlDetalhe2
        '
        Me.pnlDetalhe2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe2.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe2.Location = New System.Drawing.Point(553, 10)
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
        Me.AspPageBox2.Size = New System.Drawing.Size(578, 253)
        Me.AspPageBox2.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.pnlDetalhe1)
        Me.Panel5.Controls.Add(Me.AspPageBox1)
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(288, 253)
        Me.Panel5.TabIndex = 0
        '
        'pnlDetalhe1
        '
        Me.pnlDetalhe1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlDetalhe1.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.pnlDetalhe1.Location = New System.Drawing.Point(263, 10)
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
        Me.AspPageBox1.Size = New System.Drawing.Size(288, 253)
        Me.AspPageBox1.TabIndex = 0
        '
        'Repetentes
        '
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DockPadding.Right = 18
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 18, 0)
        Me.Size = New System.Drawing.Size(894, 253)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As Gizmox.WebGUI.Forms.TableLayoutPanel
    Friend WithEvents AspPageBox2 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents AspPageBox1 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlDetalhe1 As Gizmox.WebGUI.Forms.Panel
End Class
