<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DespesaGeral
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PAGroups = New Gizmox.WebGUI.Forms.Panel()
        Me.graficoCircularReceita = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.graficoBarrasVerticaisReceita = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.PAGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAGroups
        '
        Me.PAGroups.Controls.Add(Me.graficoCircularReceita)
        Me.PAGroups.Controls.Add(Me.graficoBarrasVerticaisReceita)
        Me.PAGroups.Location = New System.Drawing.Point(0, -1)
        Me.PAGroups.Name = "PAGroups"
        Me.PAGroups.Size = New System.Drawing.Size(550, 471)
        Me.PAGroups.TabIndex = 0
        '
        'graficoCircularReceita
        '
        Me.graficoCircularReceita.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.graficoCircularReceita.Location = New System.Drawing.Point(0, 263)
        Me.graficoCircularReceita.Name = "graficoCircularReceita"
        Me.graficoCircularReceita.Path = Nothing
        Me.graficoCircularReceita.Size = New System.Drawing.Size(550, 208)
        Me.graficoCircularReceita.TabIndex = 3
        '
        'graficoBarrasVerticaisReceita
        '
        Me.graficoBarrasVerticaisReceita.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.graficoBarrasVerticaisReceita.Location = New System.Drawing.Point(0, 1)
        Me.graficoBarrasVerticaisReceita.Name = "graficoBarrasVerticaisReceita"
        Me.graficoBarrasVerticaisReceita.Path = Nothing
        Me.graficoBarrasVerticaisReceita.Size = New System.Drawing.Size(550, 262)
        Me.graficoBarrasVerticaisReceita.TabIndex = 3
        '
        'DespesaGeral
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.PAGroups)
        Me.Size = New System.Drawing.Size(550, 470)
        Me.Text = "DashBoardDirecao"
        Me.PAGroups.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PAGroups As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents graficoCircularReceita As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents graficoBarrasVerticaisReceita As Gizmox.WebGUI.Forms.Hosts.AspPageBox
End Class
