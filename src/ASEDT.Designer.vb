<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASEDT
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.flow = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'flow
        '
        Me.flow.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flow.Location = New System.Drawing.Point(0, 0)
        Me.flow.Name = "flow"
        Me.flow.Size = New System.Drawing.Size(802, 100)
        Me.flow.TabIndex = 0
        Me.Controls.Add(Me.flow)
        '
        'ASEDT
        '
        Me.Size = New System.Drawing.Size(802, 100)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flow As Gizmox.WebGUI.Forms.FlowLayoutPanel

End Class
