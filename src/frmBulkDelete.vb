''' <summary>
''' Asks the user to confirm deleting the objects entered in txtReplaceObjects and, once confirmed,
''' shows ProgressForm with its Close button disabled. ConfirmMessage is public, so a caller can
''' change the question before showing the dialog.
''' </summary>
Public Class frmBulkDelete
    Public ConfirmMessage As String = "Are you sure you want to delete all of these objects from the library?"

    ''' <summary>
    ''' Setting DialogResult to None cancels the close, which keeps the dialog open when validation
    ''' fails or the user answers No.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If ValidateForm() Then
            If MsgBox(ConfirmMessage & System.Environment.NewLine & System.Environment.NewLine & "You cannot undo this action.", MsgBoxStyle.YesNo + MsgBoxStyle.Question, APP_NAME) = MsgBoxResult.No Then
                Me.DialogResult = Windows.Forms.DialogResult.None
            Else
                ProgressForm.btnClose.Enabled = False
                ProgressForm.Show()
                ProgressForm.Focus()
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    ''' <summary>
    ''' The only check is an empty text box, so text made only of spaces passes.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim IsValid As Boolean = False
        'Replace Object Code text box must be populated
        If txtReplaceObjects.Text = "" Then
            MsgBox("You enter some objects to replace.", MsgBoxStyle.Exclamation, APP_NAME)
        Else
            IsValid = True
        End If

        ValidateForm = IsValid
    End Function

    Private Sub txtIntroText_TextChanged(sender As Object, e As EventArgs) Handles txtIntroText.TextChanged

    End Sub

    Private Sub frmBulkDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
