Public Class frmSuggestion

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click
        ' Trim makes whitespace-only text count as empty, so the dialog stays open.
        If txtSuggestion.Text.Trim = "" Then
            MessageBox.Show("You must type at least something!  (And please don't just type ""something"")", "Suggesstions", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtSuggestion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSuggestion.TextChanged
        Try
            ' 1000 mirrors txtSuggestion.MaxLength, so the count stays between 0 and 1000; typing
            ' 12 characters shows 988.
            txtRemaining.Text = 1000 - (txtSuggestion.Text.Length)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Suggestion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
