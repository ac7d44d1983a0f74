<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASE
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

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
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
        '
        'ASE
        '
        Me.Controls.Add(Me.flow)
        Me.Size = New System.Drawing.Size(802, 100)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flow As Gizmox.WebGUI.Forms.FlowLayoutPanel
End Class
