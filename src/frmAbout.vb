''' <summary>
''' Shows strVerInfo in the version label on load, and applies dark colors when colorMode is above
''' zero.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblVersion.Text = strVerInfo()

        If colorMode > 0 Then
            Me.BackColor = Color.FromArgb(56, 56, 56)
            Me.ForeColor = Color.White
            MainModule.setDarkButton(btnOk)
        End If
    End Sub

End Class
