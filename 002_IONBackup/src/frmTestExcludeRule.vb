''' <summary>
''' Previews how an exclude rule would sort the immediate subfolders and files of one folder, then
''' shows the result as a modal dialog. The overloaded ShowDialog does all the work before the form
''' appears. It shows a progress form, writes a readable form of the rule, and compares each
''' lower-cased entry name with the lower-cased rule value. It puts matches in the excluded list and
''' the rest in the included list. Any exception closes the progress form and reaches the caller
''' without the dialog being shown.
''' </summary>
Public Class frmTestExcludeRule
    ''' <summary>
    ''' Bound to upbCancel's click, so leaving through that button sets OK as the result that the
    ''' ShowDialog call at the end of the function returns.
    ''' </summary>
    Private Sub btnDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Needs a non-Nothing strValue, because it is lower-cased below. Both lists are filled before
    ''' the modal display begins, so the dialog opens already populated.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, _
    ByVal enmRule As JobExcludeRules.JobFilterRules, _
    ByVal strValue As String, ByVal strFolderToTest As String) As System.Windows.Forms.DialogResult
        Dim frmProg As New frmProgress("Applying rule to folder.  Please be patient...")
        Try
            ' The progress form is modeless and owned by the same window; the scan runs on the UI
            ' thread, so DoEvents calls let it paint and update.
            frmProg.Show(owner)
            Application.DoEvents()
            txtRuleAppliedTo.Text = strFolderToTest

            ' Only these five rule values set the description; any other value leaves txtRule
            ' unchanged, and the loops below then throw.
            Select Case enmRule
                Case JobExcludeRules.JobFilterRules.Contains
                    txtRule.Text = "File path contains """ & strValue & """"
                Case JobExcludeRules.JobFilterRules.DoesntContain
                    txtRule.Text = "File path doesn't contain """ & strValue & """"
                Case JobExcludeRules.JobFilterRules.EndsWith
                    txtRule.Text = "File path ends with """ & strValue & """"
                Case JobExcludeRules.JobFilterRules.Equals
                    txtRule.Text = "File path is """ & strValue & """"
                Case JobExcludeRules.JobFilterRules.StartsWith
                    txtRule.Text = "File path starts with """ & strValue & """"
            End Select
            Application.DoEvents()

            ' Both lists are cleared so that reusing this form instance does not pile up entries
            ' from an earlier test.
            lvwExcludedFiles.Items.Clear()
            lvwIncludedFiles.Items.Clear()

            ' Thrown inside Try, so Finally still closes the progress form before the exception
            ' reaches the caller.
            If IO.Directory.Exists(strFolderToTest) = False Then Throw New System.Exception("Cannot apply rule to folder because it does not exist")

            ' The value is lowered once here and each name is lowered per item, which makes every
            ' comparison case-insensitive. For example, "Temp" with StartsWith matches a folder
            ' named "tempFiles".
            strValue = strValue.ToLower

            Dim diStartFolder As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strFolderToTest)

            ' The maximum counts direct subfolders plus direct files, and each loop step adds 1.
            ' For example, 3 folders and 5 files give a maximum of 8, and the bar ends full.
            Dim intTotalItems As Integer = diStartFolder.GetDirectories.Length + _
                diStartFolder.GetFiles.Length
            frmProg.pbrProgress.Value = 0
            frmProg.pbrProgress.Maximum = intTotalItems

            ' Only the start folder's direct children are tested, with no recursion, and only each
            ' entry's Name takes part in the comparison, not its full path.
            For Each diCurrentFolder As System.IO.DirectoryInfo In diStartFolder.GetDirectories
                Application.DoEvents()
                Select Case enmRule
                    Case JobExcludeRules.JobFilterRules.Contains
                        If diCurrentFolder.Name.ToLower.Contains(strValue) Then
                            lvwExcludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        Else
                            lvwIncludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        End If
                    Case JobExcludeRules.JobFilterRules.DoesntContain
                        ' The outcome is inverted for this rule. With "log", "data.txt" is
                        ' excluded and "app.log" is included.
                        If diCurrentFolder.Name.ToLower.Contains(strValue) = False Then
                            lvwExcludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        Else
                            lvwIncludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        End If
                    Case JobExcludeRules.JobFilterRules.StartsWith
                        If diCurrentFolder.Name.ToLower.StartsWith(strValue) Then
                            lvwExcludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        Else
                            lvwIncludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        End If
                    Case JobExcludeRules.JobFilterRules.EndsWith
                        If diCurrentFolder.Name.ToLower.EndsWith(strValue) Then
                            lvwExcludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        Else
                            lvwIncludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        End If
                    Case JobExcludeRules.JobFilterRules.Equals
                        If diCurrentFolder.Name.ToLower.Equals(strValue) Then
                            lvwExcludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        Else
                            lvwIncludedFiles.Items.Add(diCurrentFolder.Name, "folder")
                        End If
                    Case Else
                        ' The Finally block still closes the progress form when this is thrown.
                        Throw New Exception("Unexpected Exclude Rule passed - " & enmRule)
                End Select
                frmProg.pbrProgress.Value += 1
                Application.DoEvents()
            Next

            ' Files go through the same five rules as folders; only the "file" image key differs.
            For Each fiCurrentFile As System.IO.FileInfo In diStartFolder.GetFiles
                Application.DoEvents()
                Select Case enmRule
                    Case JobExcludeRules.JobFilterRules.Contains
                        If fiCurrentFile.Name.ToLower.Contains(strValue) Then
                            lvwExcludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        Else
                            lvwIncludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        End If
                    Case JobExcludeRules.JobFilterRules.DoesntContain
                        If fiCurrentFile.Name.ToLower.Contains(strValue) = False Then
                            lvwExcludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        Else
                            lvwIncludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        End If
                    Case JobExcludeRules.JobFilterRules.StartsWith
                        If fiCurrentFile.Name.ToLower.StartsWith(strValue) Then
                            lvwExcludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        Else
                            lvwIncludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        End If
                    Case JobExcludeRules.JobFilterRules.EndsWith
                        If fiCurrentFile.Name.ToLower.EndsWith(strValue) Then
                            lvwExcludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        Else
                            lvwIncludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        End If
                    Case JobExcludeRules.JobFilterRules.Equals
                        If fiCurrentFile.Name.ToLower.Equals(strValue) Then
                            lvwExcludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        Else
                            lvwIncludedFiles.Items.Add(fiCurrentFile.Name, "file")
                        End If
                    Case Else
                        Throw New Exception("Unexpected Exclude Rule passed - " & enmRule)
                End Select
                frmProg.pbrProgress.Value += 1
                Application.DoEvents()
            Next
        Finally
            ' Runs whether the scan finished or threw, so the progress form never outlives the
            ' call.
            frmProg.Close()
            frmProg = Nothing
        End Try
        ' The form is hidden first because ShowDialog raises InvalidOperationException on a form
        ' that is already visible.
        Me.Visible = False
        ' Modal display starts only here, and the call returns the DialogResult set by
        ' btnDone_Click, or whatever closing the form by other means produces.
        Return MyBase.ShowDialog(owner)
    End Function
End Class
