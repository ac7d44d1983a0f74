Public Class ctrlLinhaNac
    Public Sub New(nac As String, val As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Runs after InitializeComponent so these replace the designer's sample texts.
        lblDesc.Text = nac
        lblVal.Text = val

    End Sub
End Class
