Imports Microsoft.VisualBasic
Imports System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DespesaRubrica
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
        Me.graficoBarrasRubrica = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.PAGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAGroups
        '
        Me.PAGroups.Controls.Add(Me.graficoBarrasRubrica)
        Me.PAGroups.Location = New System.Drawing.Point(0, -1)
        Me.PAGroups.Name = "PAGroups"
        Me.PAGroups.Size = New System.Drawing.Size(550, 470)
        Me.PAGroups.TabIndex = 0
        '
        'graficoBarrasRubrica
        '
        Me.graficoBarrasRubrica.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.graficoBarrasRubrica.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.graficoBarrasRubrica.Location = New System.Drawing.Point(0, 0)
        Me.graficoBarrasRubrica.Name = "graficoBarrasRubrica"
        Me.graficoBarrasRubrica.Path = Nothing
        Me.graficoBarrasRubrica.Size = New System.Drawing.Size(550, 470)
        Me.graficoBarrasRubrica.TabIndex = 3
        '
        'DespesaRubrica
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
    Friend WithEvents graficoBarrasRubrica As Gizmox.WebGUI.Forms.Hosts.AspPageBox
End Class
