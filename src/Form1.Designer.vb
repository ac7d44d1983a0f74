<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits Gizmox.WebGUI.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.btShowDash = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'btShowDash
        '
        Me.btShowDash.Location = New System.Drawing.Point(9, 9)
        Me.btShowDash.Name = "btShowDash"
        Me.btShowDash.Size = New System.Drawing.Size(75, 23)
        Me.btShowDash.TabIndex = 0
        Me.btShowDash.Text = "Show"
        '
        'Form1
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btShowDash)
        Me.Size = New System.Drawing.Size(1122, 550)
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btShowDash As Gizmox.WebGUI.Forms.Button

End Class
