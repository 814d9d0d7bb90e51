Imports System.Text.RegularExpressions

''' <summary>
''' Modal dialog for one contact; the caller reads ContactName and ContactEmail after it closes.
''' </summary>
Public Class frmAddEmail

    Friend ReadOnly Property ContactName() As String
        Get
            ' Returned as typed, without trimming.
            Return txtName.Text
        End Get
    End Property

    Friend ReadOnly Property ContactEmail() As String
        Get
            ' Like ContactName this is not trimmed, but after OK it has passed the pattern check,
            ' which admits no spaces.
            Return txtEmail.Text
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbOK.Click
        Try
            ' Checks run in order; the first failure shows a message, focuses that box and keeps
            ' the dialog open.
            If txtName.Text.Trim() = "" Then
                MessageBox.Show("You must supply a name.", "Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtName.Focus()
            ElseIf txtEmail.Text.Trim() = "" Then
                MessageBox.Show("We can't email someone without an email address, can we?", "Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmail.Focus()
            ElseIf Regex.Match(txtEmail.Text, "^[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[a-zA-Z]{2,}$").Success = False Then
                MessageBox.Show("The email address you provided is not in the proper format, please make sure it follows the standard email format (e.g. someone@example.com)", "Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmail.Focus()
            Else
                ' Only this branch sets OK, so a caller that sees OK gets a name and an address
                ' that passed all three checks.
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch exc As Exception
            ' Any exception is logged, then shown with the failing method's name as the caption.
            g_objLogger.Log(exc, "")
            MessageBox.Show(exc.Message, exc.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        Try
            ' Clearing makes both properties read empty after a cancel.
            txtName.Clear()
            txtEmail.Clear()
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch exc As Exception
            g_objLogger.Log(exc, "")
            MessageBox.Show(exc.Message, exc.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Edit form: both boxes are prefilled before the base dialog runs, and the result is OK only
    ''' if the OK handler accepted the input.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal strName As String, ByVal strEmail As String) As DialogResult
        txtName.Text = strName
        txtEmail.Text = strEmail
        Me.Text = "Edit Email"
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Add form: the boxes are cleared so that a reused instance does not show the previous
    ''' contact.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As DialogResult
        Me.Text = "Add Email"
        txtName.Clear()
        txtEmail.Clear()
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Being Private, this overload cannot be called from outside the class, so callers must pass
    ''' an owner through one of the Friend overloads.
    ''' </summary>
    Private Overloads Function ShowDialog() As DialogResult
        ' Overload to ensure ShowDialog is used to load Form
    End Function

    Private Sub frmAddCommand_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs on every activation of the form, not only when it first opens.
            txtName.Focus()
        Catch exc As Exception
            g_objLogger.Log(exc, "")
            MessageBox.Show(exc.Message, exc.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    
End Class
