''' <summary>
''' A form that runs a database migration through a DatabaseUpdateEngine and shows how far each
''' migration stage has got. The first click of btnProcess resets the database and starts the
''' upgrade. The engine's events then drive a progress bar per stage and the wait cursor, and a
''' failed stage turns its label red. Two pieces of shared state decide whether the run succeeded:
''' m_ex holds the exception from UpdateError, and any red stage label counts as a failure. The
''' button text works as a two-step state: "Start" runs the migration, and after that the text is
''' "Close", so the next click closes the form with OK or Abort.
''' </summary>
Public Class frmDatabaseMigration

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below attach to this instance's events.
    ''' </summary>
    Private WithEvents m_objUpdateEngine As New DatabaseUpdateEngine
    ''' <summary>
    ''' Cleared at the start of a run and set by UpdateError, so a non-Nothing value after the run
    ''' means the migration failed.
    ''' </summary>
    Private m_ex As Exception

    Private Sub m_objUpdateEngine_BeginSave() Handles m_objUpdateEngine.BeginSave

        Cursor = Cursors.WaitCursor

    End Sub
    Private Sub m_objUpdateEngine_EndSave() Handles m_objUpdateEngine.EndSave

        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Fills the stage's bar to its maximum, then turns it orange. DoEvents pumps pending messages
    ''' so the change repaints before control goes back to the engine.
    ''' </summary>
    Private Sub m_UpdateEngine_StageCompleted(ByVal enmStage As DatabaseUpdateEngine.MigrationStages) Handles m_objUpdateEngine.StageCompleted

        Try

            With GetProperProgressBarWithPapaya(enmStage)

                ' A stage started with zero updates has Maximum 0, so Value = Maximum would leave
                ' the bar empty. Raising Maximum to 1 makes Value 1 and the bar shows full.
                If .Maximum = 0 Then .Maximum = 1
                .Value = .Maximum
                Application.DoEvents()

                .ForeColor = Color.Orange
                Application.DoEvents()

            End With

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return

    End Sub
    Private Sub m_UpdateEngine_StageProgress(ByVal enmStage As DatabaseUpdateEngine.MigrationStages, ByVal intProgress As Integer) Handles m_objUpdateEngine.StageProgress

        Try

            With GetProperProgressBarWithPapaya(enmStage)

                ' ProgressBar rejects a Value above Maximum, so excess progress is clamped; for
                ' example, Maximum 10 with progress 12 sets Value to 10.
                If intProgress > .Maximum Then
                    .Value = .Maximum
                Else
                    .Value = intProgress
                End If

                Application.DoEvents()

            End With

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return

    End Sub
    ''' <summary>
    ''' Sets the bar's range to the number of updates in the stage, so StageProgress values count
    ''' against that total.
    ''' </summary>
    Private Sub m_UpdateEngine_StageStarted(ByVal enmStage As DatabaseUpdateEngine.MigrationStages, ByVal intUpdateCount As Integer) Handles m_objUpdateEngine.StageStarted

        Try

            Dim pbr As ProgressBar = GetProperProgressBarWithPapaya(enmStage)
            pbr.Maximum = intUpdateCount
            Application.DoEvents()

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return

    End Sub

    ''' <summary>
    ''' Maps a migration stage to its progress bar; a stage not listed here returns Nothing.
    ''' </summary>
    Private Function GetProperProgressBarWithPapaya(ByVal enmMigrationStage As DatabaseUpdateEngine.MigrationStages) As ProgressBar

        Dim pbr As ProgressBar = Nothing

        Select Case enmMigrationStage
            Case DatabaseUpdateEngine.MigrationStages.BackupJobs
                pbr = pbrBackupJobs
            Case DatabaseUpdateEngine.MigrationStages.TransferJobs
                pbr = pbrTransferJobs
            Case DatabaseUpdateEngine.MigrationStages.PrePostCommands
                pbr = pbrPrePostCommands
            Case DatabaseUpdateEngine.MigrationStages.ExcludeRules
                pbr = pbrJobExcludeRules
            Case DatabaseUpdateEngine.MigrationStages.Exchange
                pbr = pbrExchange
            Case DatabaseUpdateEngine.MigrationStages.Databases
                pbr = pbrDatabases
            Case DatabaseUpdateEngine.MigrationStages.Programs
                pbr = pbrPrograms
            Case DatabaseUpdateEngine.MigrationStages.GlobalSettings
                pbr = pbrGlobalSettings
            Case DatabaseUpdateEngine.MigrationStages.JobFiles
                pbr = pbrJobFiles
            Case DatabaseUpdateEngine.MigrationStages.Events
                pbr = pbrEvents
        End Select

        Return pbr

    End Function

    Private Sub btnProcess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.Click

        Try

            ' "Start" only appears before the first run, because the Finally block always sets the
            ' text to "Close".
            If btnProcess.Text = "Start" Then

                m_ex = Nothing
                btnProcess.Text = "Processing..."
                btnProcess.Enabled = False

                DatabaseUpdateEngine.ResetDatabase()
                Application.DoEvents()

                Dim blnDefaultFilesCopied As Boolean = False
                ' The engine reports through blnDefaultFilesCopied whether default transfer files
                ' were copied; when it is True, the user is told that every transfer must be
                ' edited.
                m_objUpdateEngine.UpgradeVersion25_1DatabaseFromVersion2or25(blnDefaultFilesCopied)

                If blnDefaultFilesCopied = True Then
                    MessageBox.Show("ION has migrated your transfer jobs; however, you must edit all of your transfers because of the new options that are available.  Your transfers will not run correctly until this is done.", "Transfer-o", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                Application.DoEvents()

                btnProcess.Enabled = True
                ' Success is reported only when no UpdateError was recorded and no stage label was
                ' marked red by StageStopError.
                If m_ex Is Nothing And Not AreAnyLabelsRed() Then MessageBox.Show("Migration successfully completed!", "ION", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                ' Uses the same success test as the first click, so the caller sees OK only for a
                ' clean run and Abort otherwise.
                If m_ex Is Nothing And Not AreAnyLabelsRed() Then
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    DialogResult = Windows.Forms.DialogResult.Abort
                End If

                Me.Close()

            End If

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' Runs after either branch, even when an exception is caught, so the button always
            ' ends up enabled with the text "Close".
            btnProcess.Text = "Close"
            btnProcess.Enabled = True

        End Try

        Return

    End Sub

    ''' <summary>
    ''' Scans only the direct children of GroupBox1 whose names start with "lbl"; red is the marker
    ''' that StageStopError paints on a failed stage.
    ''' </summary>
    Private Function AreAnyLabelsRed() As Boolean

        For Each c As Control In GroupBox1.Controls
            If c.Name.StartsWith("lbl") AndAlso c.BackColor = Color.Red Then
                Return True
            End If
        Next

        Return False

    End Function
    ''' <summary>
    ''' Logs the stage failure twice: once as an exception and once as an error event-log entry that
    ''' includes the full exception text. It then marks the stage's label red and stores the message
    ''' in its Tag so a double-click can show it.
    ''' </summary>
    Private Sub m_objUpdateEngine_StageStopError(ByVal enmStage As ION_Backup.DatabaseUpdateEngine.MigrationStages, ByVal ex As System.Exception) Handles m_objUpdateEngine.StageStopError

        Try

            g_objLogger.Log(ex, "Error encountered during Version 2 data migration.  Stage = " & enmStage.ToString)

            Dim strError As String = "Error encountered during Version 2 data migration.  Stage = " & enmStage.ToString & vbCr & vbCr & ex.ToString
            g_objLogger.Log(strError, Logger.EventCategory.Operation, Logger.EventID.AutoUpdateCheckerError, EventLogEntryType.Error)

            Dim objMigrationStageLabel As Label = Nothing
            Select Case enmStage
                Case DatabaseUpdateEngine.MigrationStages.BackupJobs : objMigrationStageLabel = lblBackupJobs
                Case DatabaseUpdateEngine.MigrationStages.TransferJobs : objMigrationStageLabel = lblTransferJobs
                Case DatabaseUpdateEngine.MigrationStages.PrePostCommands : objMigrationStageLabel = lblCommands
                Case DatabaseUpdateEngine.MigrationStages.ExcludeRules : objMigrationStageLabel = lblExcludeRules
                Case DatabaseUpdateEngine.MigrationStages.GlobalSettings : objMigrationStageLabel = lblGlobalSettings
                Case DatabaseUpdateEngine.MigrationStages.JobFiles : objMigrationStageLabel = lblJobFiles
                Case DatabaseUpdateEngine.MigrationStages.Events : objMigrationStageLabel = lblEvents
                Case DatabaseUpdateEngine.MigrationStages.Exchange : objMigrationStageLabel = lblExchange
                Case DatabaseUpdateEngine.MigrationStages.Databases : objMigrationStageLabel = lblSQLServer
                Case DatabaseUpdateEngine.MigrationStages.Programs : objMigrationStageLabel = lblJobPrograms
            End Select

            ' The red back colour feeds AreAnyLabelsRed, which decides both the success message
            ' and the dialog result.
            objMigrationStageLabel.BackColor = Color.Red
            objMigrationStageLabel.Tag = ex.Message

        Catch exInner As Exception

            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return

    End Sub
    Private Sub m_objUpdateEngine_UpdateCompleted() Handles m_objUpdateEngine.UpdateCompleted

        Try

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return

    End Sub

    ''' <summary>
    ''' Stores the exception in m_ex, which makes btnProcess_Click skip the success message and
    ''' return Abort.
    ''' </summary>
    Private Sub m_objUpdateEngine_UpdateError(ByVal ex As System.Exception) Handles m_objUpdateEngine.UpdateError

        Try

            g_objLogger.Log(ex, "Migration Error")
            m_ex = ex

        Catch exInner As Exception

            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return

    End Sub

    Private Sub m_objUpdateEngine_UpdateStarted() Handles m_objUpdateEngine.UpdateStarted

        Try

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return

    End Sub

    ''' <summary>
    ''' One handler serves all ten stage labels; only a label whose Tag was set by StageStopError
    ''' shows a message.
    ''' </summary>
    Private Sub Labels_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSQLServer.DoubleClick, lblJobPrograms.DoubleClick, lblGlobalSettings.DoubleClick, lblExcludeRules.DoubleClick, lblExchange.DoubleClick, lblEvents.DoubleClick, lblCommands.DoubleClick, lblBackupJobs.DoubleClick, lblTransferJobs.DoubleClick, lblJobFiles.DoubleClick

        Dim lbl As Label = CType(sender, Label)
        If Not lbl.Tag Is Nothing Then
            MessageBox.Show(lbl.Tag.ToString, "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Return

    End Sub

End Class
