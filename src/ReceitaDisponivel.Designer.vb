<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReceitaDisponivel
    Inherits Gizmox.WebGUI.Forms.UserControl

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PAGroups = New Gizmox.WebGUI.Forms.Panel()
        Me.graficoBarrasReceitaDisponivel = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.PAGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAGroups
        '
        Me.PAGroups.Controls.Add(Me.graficoBarrasReceitaDisponivel)
        Me.PAGroups.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PAGroups.Location = New System.Drawing.Point(0, 0)
        Me.PAGroups.Name = "PAGroups"
        Me.PAGroups.Size = New System.Drawing.Size(550, 470)
        Me.PAGroups.TabIndex = 0
        '
        'graficoBarrasReceitaDisponivel
        '
        Me.graficoBarrasReceitaDisponivel.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.graficoBarrasReceitaDisponivel.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.graficoBarrasReceitaDisponivel.Location = New System.Drawing.Point(0, 0)
        Me.graficoBarrasReceitaDisponivel.Name = "graficoBarrasReceitaDisponivel"
        Me.graficoBarrasReceitaDisponivel.Path = Nothing
        Me.graficoBarrasReceitaDisponivel.Size = New System.Drawing.Size(550, 470)
        Me.graficoBarrasReceitaDisponivel.TabIndex = 3
        '
        'ReceitaDisponivel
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
    Friend WithEvents graficoBarrasReceitaDisponivel As Gizmox.WebGUI.Forms.Hosts.AspPageBox

End Class
