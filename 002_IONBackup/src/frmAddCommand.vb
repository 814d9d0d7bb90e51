''' <summary>
''' A dialog that collects one pre- or post-job command: the executable, its arguments, a working
''' path, a timeout and the type. Callers open it through one of two ShowDialog overloads. The add
''' overload clears the fields, and the edit overload preloads them. The caller then reads the
''' read-only properties once DialogResult is OK. OK and Test both require a command and a type
''' before doing anything. Exceptions in the handlers are logged through g_objLogger and shown in a
''' message box titled with the failing method's name.
''' </summary>
Public Class frmAddCommand

#Region " Variables "
#End Region

#Region " Properties "
    ''' <summary>
    ''' Read by the caller after ShowDialog returns; each property returns the current control
    ''' contents, untrimmed.
    ''' </summary>
    Friend ReadOnly Property Command() As String
        Get
            Return Me.txtCommand.Text
        End Get
    End Property

    Friend ReadOnly Property Arguments() As String
        Get
            Return Me.txtArguments.Text
        End Get
    End Property

    Friend ReadOnly Property WorkingPath() As String
        Get
            Return Me.txtWorkingPath.Text
        End Get
    End Property

    ''' <summary>
    ''' The NumericUpDown holds a Decimal, so Convert.ToInt32 rounds it. The Test button uses this
    ''' value as milliseconds, and the add and cancel paths reset it to -1.
    ''' </summary>
    Friend ReadOnly Property Timeout() As Integer
        Get
            Return Convert.ToInt32(Me.nudTimeout.Value)
        End Get
    End Property

    Friend ReadOnly Property [Type]() As JobCommands.JobCommandTypes
        Get
            ' Matches the combo text exactly and case-sensitively against "Pre" and "Post".
            Select Case Me.cboType.Text
                Case "Pre"
                    Return JobCommands.JobCommandTypes.Pre
                Case "Post"
                    Return JobCommands.JobCommandTypes.Post
                Case Else
            End Select
        End Get
    End Property

#End Region

#Region " Methods "
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbOK.Click
        Try
            ' Only the command and the type are required. Exiting here leaves DialogResult unset,
            ' so the dialog stays open for correction.
            If (Me.txtCommand.Text.Trim = "") Then
                MessageBox.Show("You must supply a command.  The Arguments, Working Path and Timeout fields are optional.", "Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtCommand.Focus()
                Exit Sub
            End If

            If (Me.cboType.Text.Trim = "") Then
                MessageBox.Show("You must select a type", "Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cboType.Focus()
                Exit Sub
            End If

            ' Setting DialogResult is what makes the caller's ShowDialog return OK.
            Me.DialogResult = DialogResult.OK

            Me.Close()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        Try
            ' After a cancel, the properties read back blank text, a -1 timeout and no type
            ' selection.
            Me.txtCommand.Clear()    ' Make sure we don't leave unwanted values in the fields
            Me.txtArguments.Clear()
            Me.txtWorkingPath.Clear()
            Me.nudTimeout.Value = -1
            Me.cboType.SelectedIndex = -1

            Me.DialogResult = DialogResult.Cancel

            Me.Close()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Edit Command
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal strCommand As String, ByVal strArguments As String, ByVal strWorkingPath As String, ByVal intTimeout As Integer, ByVal enmType As JobCommands.JobCommandTypes) As System.Windows.Forms.DialogResult
        ' Preloads the fields for editing. Any type other than Pre is shown as "Post".
        Me.txtCommand.Text = strCommand
        Me.txtArguments.Text = strArguments
        Me.txtWorkingPath.Text = strWorkingPath
        Me.nudTimeout.Value = intTimeout
        If (enmType = JobCommands.JobCommandTypes.Pre) Then
            Me.cboType.Text = "Pre"
        Else
            Me.cboType.Text = "Post"
        End If

        Me.Text = "Edit Command"

        ShowDialog = MyBase.ShowDialog(owner)
    End Function

    ' Add Command
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        ' Resets every field so that values from an earlier use of this form instance do not carry
        ' into a new command.
        Me.Text = "Add Command"

        Me.txtCommand.Clear()    ' Make sure we don't leave unwanted values in the fields
        Me.txtArguments.Clear()
        Me.txtWorkingPath.Clear()
        Me.nudTimeout.Value = -1
        Me.cboType.SelectedIndex = -1

        ShowDialog = MyBase.ShowDialog(owner)
    End Function

    Private Overloads Function ShowDialog() As System.Windows.Forms.DialogResult

    End Function


    ''' <summary>
    ''' Puts the cursor in the command box each time the form is activated.
    ''' </summary>
    Private Sub frmAddCommand_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Try
            Me.txtCommand.Focus()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnWorkingPathBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles upbBrowse.Click
        Try
            Dim objDlg As New FolderBrowserDialog

            ' The working path changes only when a folder is confirmed; cancelling keeps the
            ' existing text.
            If (objDlg.ShowDialog(Me) = DialogResult.OK) Then
                Me.txtWorkingPath.Text = objDlg.SelectedPath

            Else
                ' Do nothing, user cancelled

            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnTestCommand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles upbTest.Click
        Dim objProcess As Process, objStartInfo As ProcessStartInfo

        Try
            ' Applies the same checks as OK, so a test runs only a command that could also be
            ' saved.
            If (Me.txtCommand.Text.Trim = "") Then
                MessageBox.Show("You must supply a command.  The Arguments, Working Path and Timeout fields are optional.", "Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtCommand.Focus()
                Exit Sub
            End If

            If (Me.cboType.Text.Trim = "") Then
                MessageBox.Show("You must select a type", "Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cboType.Focus()
                Exit Sub
            End If

            ' Asks for confirmation because the command really executes, with whatever side
            ' effects it has.
            If (MessageBox.Show("This will attempt to run the current command now.  Do you wish to do this?", "Commando", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No) Then
                Exit Sub
            End If

            ' The command text becomes the file to start, and the arguments are passed through
            ' unchanged.
            objStartInfo = New ProcessStartInfo

            With objStartInfo
                .Arguments = Me.txtArguments.Text
                .FileName = Me.txtCommand.Text
                .WorkingDirectory = Me.txtWorkingPath.Text
                .WindowStyle = ProcessWindowStyle.Normal
            End With

            objProcess = Process.Start(objStartInfo)

            ' WaitForExit takes milliseconds, so a timeout of 5000 waits up to five seconds, and
            ' -1 waits until the process ends. The wait blocks the form's thread. Disposing only
            ' releases the process handle, so a command still running after the timeout keeps
            ' running.
            Using objProcess
                ' Wait for it to exit
                objProcess.WaitForExit(Convert.ToInt32(Me.nudTimeout.Value))
            End Using

        Catch ex As Exception
            ' Start failures also arrive here, such as a command that cannot be found or an
            ' invalid working directory.
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region


End Class
