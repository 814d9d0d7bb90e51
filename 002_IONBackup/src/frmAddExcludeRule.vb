''' <summary>
''' Collects one exclude rule for a backup job, made of a matching mode picked from a combo box and
''' a text value. The caller opens it through one of two ShowDialog overloads, blank for adding or
''' pre-filled for editing, and reads Rule and Value after an OK result. OK closes with that result
''' only when a rule is chosen, the trimmed value is not blank and the value has no asterisk. The
''' test button runs the same checks, asks for a folder, and hands the rule, value and folder path
''' to frmTestExcludeRule. Combo text becomes the enum in two ways: Rule matches whole lowercase
''' phrases, while the test handler searches for keywords.
''' </summary>
Public Class frmAddExcludeRule

#Region "Attributes"

    Friend ReadOnly Property Rule() As JobExcludeRules.JobFilterRules
        Get

            ' Compares the lowercased combo text with full phrases, so "File Path Starts With"
            ' becomes "file path starts with" and maps to StartsWith. Any other text, including an
            ' empty one, yields Equals.
            Select Case cboRule.Text.ToLower

                Case "file path contains"
                    Return JobExcludeRules.JobFilterRules.Contains

                Case "file path starts with"
                    Return JobExcludeRules.JobFilterRules.StartsWith

                Case "file path ends with"
                    Return JobExcludeRules.JobFilterRules.EndsWith

                Case "file path doesn't contain"
                    Return JobExcludeRules.JobFilterRules.DoesntContain

                Case "file path is"
                    Return JobExcludeRules.JobFilterRules.Equals

                Case Else
                    Return JobExcludeRules.JobFilterRules.Equals

            End Select

        End Get
    End Property
    Friend ReadOnly Property Value() As String
        Get
            ' The value is returned untrimmed, so spaces typed around it are kept even though
            ' validation trims before checking for blank.
            Return txtValue.Text
        End Get
    End Property

#End Region

#Region "Event Handlers"

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbOK.Click

        Dim oException As Exception

        Try
            'Validate
            If cboRule.Text = "" Then
                MessageBox.Show("You must pick select a rule!", "Rule Breaker!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboRule.Focus()

                Exit Sub
            End If

            If txtValue.Text.Trim = "" Then
                MessageBox.Show("You must provide a value!", "Value", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtValue.Focus()

                Exit Sub
            End If

            ' An asterisk is refused outright because the user is expected to express position
            ' through the chosen rule rather than through wildcards.
            If txtValue.Text.Contains("*") Then
                MessageBox.Show("The wildcard character of ""*"" should not be used, instead be sure to select the correct rule", "Wild Thing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtValue.Focus()

                Exit Sub
            End If

            'Return the dialog result
            Me.DialogResult = Windows.Forms.DialogResult.OK

            'Close the window
            Me.Close()

        Catch oException
            g_objLogger.Log(oException, "")
            MessageBox.Show(oException.Message, oException.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbCancel.Click

        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch oException As Exception
            g_objLogger.Log(oException, "")
            MessageBox.Show(oException.Message, oException.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnTestRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbTest.Click

        Dim frmFolderBrowserDialog As FolderBrowserDialog
        Dim enmRule As JobExcludeRules.JobFilterRules
        Dim hFilterTest As frmTestExcludeRule
        Dim objException As Exception

        Try

            'Validate
            'If user doesn't have a rule set
            If cboRule.Text = "" Then
                MessageBox.Show("You must pick select a rule!", "Rule Breaker!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboRule.Focus()

                Exit Sub
            End If
            'If user doesn't have a value set
            If txtValue.Text.Trim = "" Then
                MessageBox.Show("You must provide a value!", "Value", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtValue.Focus()

                Exit Sub
            End If
            'If user has the wildcard in here
            If txtValue.Text.Contains("*") Then
                MessageBox.Show("The wildcard character of ""*"" should not be used, instead be sure to select the correct rule", "Wild Thing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtValue.Focus()

                Exit Sub
            End If

            MessageBox.Show("You will first select a folder and then it will display a list of files that are included and excluded.", "Split 'em up!", MessageBoxButtons.OK, MessageBoxIcon.Information)

            frmFolderBrowserDialog = New FolderBrowserDialog()
            ' Browsing starts at the Desktop, the root of the shell namespace, so any folder can
            ' be reached.
            frmFolderBrowserDialog.RootFolder = Environment.SpecialFolder.Desktop

            'If user pressed ok
            If (frmFolderBrowserDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then

                ' The keyword tests run in order. "File Path Doesn't Contain" lowercases to text
                ' without "contains", "starts" or "ends", so it reaches the "doesn" test and
                ' becomes DoesntContain. Any text with none of these keywords, such as "File Path
                ' Is", becomes Equals.
                If cboRule.Text.ToLower.Contains("contains") Then
                    enmRule = JobExcludeRules.JobFilterRules.Contains

                ElseIf cboRule.Text.ToLower.Contains("starts") Then
                    enmRule = JobExcludeRules.JobFilterRules.StartsWith

                ElseIf cboRule.Text.ToLower.Contains("ends") Then
                    enmRule = JobExcludeRules.JobFilterRules.EndsWith

                ElseIf cboRule.Text.ToLower.Contains("doesn") Then
                    enmRule = JobExcludeRules.JobFilterRules.DoesntContain

                Else
                    enmRule = JobExcludeRules.JobFilterRules.Equals

                End If

                hFilterTest = New frmTestExcludeRule
                ' This call is modal, so the test form is disposed only after the user closes it.
                hFilterTest.ShowDialog(Me, enmRule, txtValue.Text, frmFolderBrowserDialog.SelectedPath)
                hFilterTest.Dispose()

            End If
            ' The folder dialog is disposed whether or not the user pressed OK. An exception
            ' raised earlier skips this disposal.
            frmFolderBrowserDialog.Dispose()

        Catch objException
            g_objLogger.Log(objException, "")
            MessageBox.Show(objException.Message, objException.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Edit path. It writes the same phrases that Rule expects, so if the user changes nothing,
    ''' Rule returns the enum that was passed in. An enum value outside these five cases leaves the
    ''' combo text unchanged.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, _
                                         ByVal enmRule As JobExcludeRules.JobFilterRules, _
                                         ByVal strValue As String) As System.Windows.Forms.DialogResult

        Select Case enmRule

            Case JobExcludeRules.JobFilterRules.Contains
                cboRule.Text = "File Path Contains"

            Case JobExcludeRules.JobFilterRules.DoesntContain
                cboRule.Text = "File Path Doesn't Contain"

            Case JobExcludeRules.JobFilterRules.EndsWith
                cboRule.Text = "File Path Ends With"

            Case JobExcludeRules.JobFilterRules.Equals
                cboRule.Text = "File Path Is"

            Case JobExcludeRules.JobFilterRules.StartsWith
                cboRule.Text = "File Path Starts With"

        End Select
        txtValue.Text = strValue

        Me.Text = "Edit Exclude Rule"

        Return MyBase.ShowDialog(owner)

    End Function
    ''' <summary>
    ''' Add path. It clears the selection and the value so that a reused instance does not show the
    ''' previous rule, then sets the title back from the edit wording.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult

        cboRule.SelectedIndex = -1
        txtValue.Clear()

        Me.Text = "Add Exclude Rule"

        Return MyBase.ShowDialog(owner)

    End Function

#End Region

End Class
