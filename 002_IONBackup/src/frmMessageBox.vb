''' <summary>
''' Shows an exception's message in a modal form and returns whether the user chose to send the
''' error or not.
''' </summary>
Friend Class frmMessageBox

    Friend Enum DialogResult
        SendError = 1
        DontSend = 0
    End Enum

    ''' <summary>
    ''' Starts at 0, which is DontSend, so closing the form without pressing either button reports
    ''' DontSend.
    ''' </summary>
    Private m_enmResult As frmMessageBox.DialogResult

    Friend Shadows Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal ex As Exception) As frmMessageBox.DialogResult
        Me.rtbError.Text = ex.Message
        ' Blocks until a button handler or the user closes the form.
        MyBase.ShowDialog(owner)
        Return m_enmResult
    End Function

    Private Sub btnSendError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendError.Click
        m_enmResult = DialogResult.SendError
        Me.Close()
    End Sub

    Private Sub btnDontSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDontSend.Click
        m_enmResult = DialogResult.DontSend
        Me.Close()
    End Sub

End Class
