''' <summary>
''' A window that takes APP_NAME as its title when it loads and that its Close button closes.
''' </summary>
Public Class frmProgress

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = APP_NAME
    End Sub
End Class
