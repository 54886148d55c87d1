''' <summary>
''' Checks that replacement objects were entered. If so, it shows the shared progress form with its
''' Close button disabled. If not, it resets DialogResult to None so the dialog stays open.
''' </summary>
Public Class frmReplace
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        If ValidateForm() = True Then

            General.ProgressForm.btnClose.Enabled = False
            General.ProgressForm.Show()
            General.ProgressForm.Focus()

        Else
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub


#Region "Validation"
    Private Function ValidateForm() As Boolean

        ' Only a non-empty txtReplaceObjects makes this True.
        ValidateForm = False

        If txtReplaceObjects.Text = "" Then
            MsgBox("You enter some objects to replace.", MsgBoxStyle.Exclamation, APP_NAME)
        Else
            ValidateForm = True
        End If

    End Function
#End Region

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
