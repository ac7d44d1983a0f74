<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmApoioDT
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.AspPageBox2 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.SuspendLayout()
        '
        'AspPageBox2
        '
        Me.AspPageBox2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox2.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox2.Name = "AspPageBox2"
        Me.AspPageBox2.Path = Nothing
        Me.AspPageBox2.Size = New System.Drawing.Size(403, 168)
        Me.AspPageBox2.TabIndex = 0
        '
        'EmApoioDT
        '
        Me.Controls.Add(Me.AspPageBox2)
        Me.DockPadding.Right = 11
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 11, 0)
        Me.Size = New System.Drawing.Size(414, 168)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AspPageBox2 As Gizmox.WebGUI.Forms.Hosts.AspPageBox

End Class
