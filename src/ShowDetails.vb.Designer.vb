<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowDetails
    Inherits Gizmox.WebGUI.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlLinhas = New Gizmox.WebGUI.Forms.Panel()
        Me.lblClose = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLinhas
        '
        Me.pnlLinhas.AutoScroll = True
        Me.pnlLinhas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.pnlLinhas.Location = New System.Drawing.Point(10, 15)
        Me.pnlLinhas.Name = "pnlLinhas"
        Me.pnlLinhas.Size = New System.Drawing.Size(212, 233)
        Me.pnlLinhas.TabIndex = 0
        '
        'lblClose
        '
        Me.lblClose.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblClose.CustomTemplate = "Minimizar"
        Me.lblClose.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.lblClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClose.ForeColor = System.Drawing.Color.White
        Me.lblClose.Location = New System.Drawing.Point(192, 0)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(20, 25)
        Me.lblClose.TabIndex = 0
        Me.lblClose.Text = "X"
        Me.lblClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblClose)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(10, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(212, 25)
        Me.Panel1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.Label1.CustomTemplate = "Minimizar"
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Detalhe"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShowDetails
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DimGray)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pnlLinhas)
        Me.Controls.Add(Me.Panel1)
        Me.DockPadding.Bottom = 10
        Me.DockPadding.Left = 10
        Me.DockPadding.Right = 10
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 10, 10)
        Me.Size = New System.Drawing.Size(232, 258)
        Me.Text = "ShowDetails"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLinhas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblClose As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
End Class
