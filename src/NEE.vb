Public Class NEE
    Public Sub New()

        ' This call is required by the Web Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Non-reducing count comes first and the reducing count second, so callers must not swap them.
    ''' </summary>
    Public Sub Populate(nRedutor As Integer, redutor As Integer)
        Me.lblNRedutor.Text = nRedutor.ToString()
        Me.lblRedutor.Text = redutor.ToString()
    End Sub
End Class
