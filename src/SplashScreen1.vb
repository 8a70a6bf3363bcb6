Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If My.Application.Info.Title <> "" Then
        Else

        End If

        'on prend le  numero de service pack et uniquement pour windows 
        Version.Text = myVersion

        'on affiche le copyright*
        Copyright.Text = My.Application.Info.Copyright

        'pour le mode de décimale
        OptionRegionales.DecimalSeparator = "."
    End Sub

    Private Sub MainLayoutPanel_Paint(sender As Object, e As PaintEventArgs) Handles MainLayoutPanel.Paint

    End Sub
End Class
