Namespace My
    Partial Friend Class MyApplication
        ' The argument "280" opens Form1 (ITNS 280 challan); without it the main form, Form2 (PAN check).
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If e.CommandLine.Count > 0 AndAlso e.CommandLine(0) = "280" Then
                Form1.ShowDialog()
                e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
