<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrcGeral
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
        Me.PAGroups = New Gizmox.WebGUI.Forms.Panel()
        Me.graficoCircular = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.graficoBarrasVerticais = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.PAGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAGroups
        '
        Me.PAGroups.Controls.Add(Me.graficoCircular)
        Me.PAGroups.Controls.Add(Me.graficoBarrasVerticais)
        Me.PAGroups.Location = New System.Drawing.Point(0, -1)
        Me.PAGroups.Name = "PAGroups"
        Me.PAGroups.Size = New System.Drawing.Size(550, 471)
        Me.PAGroups.TabIndex = 0
        '
        'graficoCircular
        '
        Me.graficoCircular.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.graficoCircular.Location = New System.Drawing.Point(0, 263)
        Me.graficoCircular.Name = "graficoCircular"
        Me.graficoCircular.Path = Nothing
        Me.graficoCircular.Size = New System.Drawing.Size(550, 208)
        Me.graficoCircular.TabIndex = 3
        '
        'graficoBarrasVerticais
        '
        Me.graficoBarrasVerticais.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.graficoBarrasVerticais.Location = New System.Drawing.Point(0, 1)
        Me.graficoBarrasVerticais.Name = "graficoBarrasVerticais"
        Me.graficoBarrasVerticais.Path = Nothing
        Me.graficoBarrasVerticais.Size = New System.Drawing.Size(550, 262)
        Me.graficoBarrasVerticais.TabIndex = 3
        '
        'OrcGeral
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.PAGroups)
        Me.Size = New System.Drawing.Size(550, 470)
        Me.Text = "DashBoardDirecao"
        Me.PAGroups.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents PAGroups As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents graficoCircular As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents graficoBarrasVerticais As Gizmox.WebGUI.Forms.Hosts.AspPageBox

End Class
