' Modal help dialog that shows a caller-supplied title and message, opens clicked links in the
' message, and closes with an OK result.
Option Explicit On
Option Strict On

Public Class frmHelpMessage

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbOK.Click
        ' This value is what ShowDialog hands back to the caller once the form closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Title and text are set before the base ShowDialog runs; on an exception it logs, reports,
    ''' and returns DialogResult.None by default.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal strTitle As String, ByVal strMsg As String) As System.Windows.Forms.DialogResult
        Try
            MyBase.Text = strTitle
            rtbMsg.Text = strMsg
            Return MyBase.ShowDialog(owner)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub rtbMsg_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbMsg.LinkClicked

        Try
            ' The link text goes to Process.Start, so the shell opens it with its default handler.
            System.Diagnostics.Process.Start(e.LinkText)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
