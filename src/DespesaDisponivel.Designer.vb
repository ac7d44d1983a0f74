<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DespesaDisponivel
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
        Me.graficoBarrasReceitaDisponivel = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.PAGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAGroups
        '
        Me.PAGroups.Controls.Add(Me.graficoBarrasReceitaDisponivel)
        Me.PAGroups.Location = New System.Drawing.Point(0, -1)
        Me.PAGroups.Name = "PAGroups"
        Me.PAGroups.Size = New System.Drawing.Size(550, 470)
        Me.PAGroups.TabIndex = 0
        '
        'graficoBarrasReceitaDisponivel
        '
        Me.graficoBarrasReceitaDisponivel.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.graficoBarrasReceitaDisponivel.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.graficoBarrasReceitaDisponivel.Location = New System.Drawing.Point(0, 0)
        Me.graficoBarrasReceitaDisponivel.Name = "graficoBarrasReceitaDisponivel"
        Me.graficoBarrasReceitaDisponivel.Path = Nothing
        Me.graficoBarrasReceitaDisponivel.Size = New System.Drawing.Size(550, 470)
        Me.graficoBarrasReceitaDisponivel.TabIndex = 3
        '
        'DespesaDisponivel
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
