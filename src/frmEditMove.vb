''' <summary>
''' Asks for one move offset: btnOk reads the text box through strToInt into value and closes with
''' OK.
''' </summary>
Public Class frmEditMove

    ''' <summary>
    ''' The offset entered, in whole mm; frmBldMove runs CInt on it.
    ''' </summary>
    Public value As Integer

    ''' <summary>
    ''' Dark colors apply only when colorMode is above zero.
    ''' </summary>
    Private Sub frmEditMove_Load(sender As Object, e As EventArgs) Handles Me.Load
        If colorMode > 0 Then
            Me.BackColor = Color.FromArgb(56, 56, 56)
            Me.ForeColor = Color.White
            txtMove.BackColor = Color.FromArgb(64, 64, 64)
            txtMove.ForeColor = Color.White
            MainModule.setDarkButton(btnOk)
            MainModule.setDarkButton(btnCancel)
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        value = strToInt(txtMove.Text)
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
