<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlLinhaNac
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
        Me.TableLayoutPanel1 = New Gizmox.WebGUI.Forms.TableLayoutPanel()
        Me.lblDesc = New Gizmox.WebGUI.Forms.Label()
        Me.lblVal = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(101,Byte),Integer), CType(CType(147,Byte),Integer), CType(CType(207,Byte),Integer))
        Me.TableLayoutPanel1.CellBorderStyle = Gizmox.WebGUI.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 50!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblDesc, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVal, 1, 0)
        Me.TableLayoutPanel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(200, 25)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblDesc
        '
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblDesc.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblDesc.ForeColor = System.Drawing.Color.White
        Me.lblDesc.Location = New System.Drawing.Point(1, 1)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Padding = New Gizmox.WebGUI.Forms.Padding(10,0,0,0)
        Me.lblDesc.Size = New System.Drawing.Size(147, 23)
        Me.lblDesc.TabIndex = 0
        Me.lblDesc.Text = "China"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVal
        '
        Me.lblVal.BackColor = System.Drawing.Color.Transparent
        Me.lblVal.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblVal.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblVal.ForeColor = System.Drawing.Color.White
        Me.lblVal.Location = New System.Drawing.Point(149, 1)
        Me.lblVal.Name = "lblVal"
        Me.lblVal.Padding = New Gizmox.WebGUI.Forms.Padding(0,0,10,0)
        Me.lblVal.Size = New System.Drawing.Size(50, 23)
        Me.lblVal.TabIndex = 0
        Me.lblVal.Text = "100"
        Me.lblVal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ctrlLinhaNac
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(37,Byte),Integer), CType(CType(56,Byte),Integer), CType(CType(73,Byte),Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Size = New System.Drawing.Size(200, 25)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TableLayoutPanel1 As Gizmox.WebGUI.Forms.TableLayoutPanel
    Friend WithEvents lblDesc As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblVal As Gizmox.WebGUI.Forms.Label
End Class
