Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Restore"

    ''' <summary>
    ''' Asks the engine to restore what the restore wizard chose from a local backup: the operation
    ''' picked on the Start page, the files and databases checked on the What page and the options of
    ''' the Where page. The Run Now tab then follows the restore (the engine's restore notifications
    ''' fill it).
    ''' </summary>
    Private Sub StartRestoreOfBackup()
        Dim intBackupRecordID As Integer
        Dim strOperationLocation As String = ""
        If Not GetSelectedRestoreOperation(intBackupRecordID, strOperationLocation) Then Exit Sub

        Dim arlFiles As New ArrayList
        For Each nodFile As TreeNode In ufiRestoreFiles.CheckedNodes
            arlFiles.Add(CType(nodFile.Tag, UniverseFileIndexViewer.NodeInfo).strPath)
        Next

        Dim enmLocation As MessageTranslator.RestoreLocationOptions = MessageTranslator.RestoreLocationOptions.Original
        Dim strAlternateLocation As String = ""
        If optRestoreToAlternateLocation.Checked Then
            enmLocation = MessageTranslator.RestoreLocationOptions.Alternate
            strAlternateLocation = txtRestoreAlternateLocation.Text.Trim
        End If

        Dim strRequest As String = MessageTranslator.CreateInitiateRestoreOfBackupRequest(strOperationLocation, arlFiles, enmLocation, GetRestoreFileOption(), _
                                                                                          strAlternateLocation, GetDatabaseRestoreInfo())
        SendRestoreRequest(strRequest, intBackupRecordID)
    End Sub

    ''' <summary>
    ''' As StartRestoreOfBackup, for an off-site backup: each checked file is restored in the version
    ''' the What page shows, to the alternate folder when one is chosen, else where it came from.
    ''' </summary>
    Private Sub StartRestoreOfTransfer()
        Dim intBackupRecordID As Integer
        Dim strOperationLocation As String = ""
        If Not GetSelectedRestoreOperation(intBackupRecordID, strOperationLocation) Then Exit Sub

        Dim lstFiles As New List(Of MessageTranslator.RestoreFileInfo)
        For Each nodFile As TreeNode In ufiRestoreFiles.CheckedNodes
            Dim objNodeInfo As UniverseFileIndexViewer.NodeInfo = CType(nodFile.Tag, UniverseFileIndexViewer.NodeInfo)
            Dim stcFile As New MessageTranslator.RestoreFileInfo
            stcFile.intVersionID = objNodeInfo.intFileID
            stcFile.strSourcePath = objNodeInfo.strPath
            lstFiles.Add(stcFile)
        Next

        Dim strRestoreLocation As String = ""
        If optRestoreToAlternateLocation.Checked Then strRestoreLocation = txtRestoreAlternateLocation.Text.Trim

        Dim strRequest As String = MessageTranslator.CreateInitiateRestoreOfTransferRequest(strOperationLocation, lstFiles.ToArray, GetRestoreFileOption(), _
                                                                                            strRestoreLocation, GetDatabaseRestoreInfo(), intBackupRecordID)
        SendRestoreRequest(strRequest, intBackupRecordID)
    End Sub

    ''' <summary>
    ''' The backup record and folder of the operation selected in dgvRestoreChooseBackup. False (with
    ''' a message) when none is selected.
    ''' </summary>
    Private Function GetSelectedRestoreOperation(ByRef intBackupRecordID As Integer, ByRef strOperationLocation As String) As Boolean
        If dgvRestoreChooseBackup.SelectedRows.Count = 0 Then
            MessageBox.Show("Please choose the backup to restore from.", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        With dgvRestoreChooseBackup.SelectedRows(0)
            intBackupRecordID = CInt(.Cells("ID").Value)
            strOperationLocation = .Cells("Location").Value.ToString
        End With
        Return True
    End Function

    Private Function GetRestoreFileOption() As MessageTranslator.RestoreFileOptions
        If optRestoreNoOverwrite.Checked Then Return MessageTranslator.RestoreFileOptions.RestoreDoNotOverwrite
        If optRestoreOnlyNewer.Checked Then Return MessageTranslator.RestoreFileOptions.RestoreOnlyIfNewerThanSource
        Return MessageTranslator.RestoreFileOptions.RestoreAll
    End Function

    ''' <summary>
    ''' One entry per database checked in udiRestoreDBs: restored from its backup file to the server
    ''' of cboRestoreDatabaseServer (its own server when none is chosen), under the name its row in
    ''' lvwRestoreDatabase gives (its own name when it has none), logging on as the Where page says.
    ''' </summary>
    Private Function GetDatabaseRestoreInfo() As DatabaseRestoreInfoCollection
        Dim colDatabases As New DatabaseRestoreInfoCollection

        For Each nodDatabase As TreeNode In udiRestoreDBs.CheckedNodes
            Dim objNodeInfo As UniverseDatabaseIndexViewer.NodeInfo = CType(nodDatabase.Tag, UniverseDatabaseIndexViewer.NodeInfo)
            Dim objInfo As New DatabaseRestoreInfo

            objInfo.SourceDatabaseName = objNodeInfo.strDatabase
            objInfo.PathToBackupFile = objNodeInfo.strPathToBackupFile

            objInfo.DestinationServer = cboRestoreDatabaseServer.Text.Trim
            If objInfo.DestinationServer = "" Then objInfo.DestinationServer = objNodeInfo.strServer

            objInfo.DestinationDatabase = objNodeInfo.strDatabase
            For Each lviDatabase As ListViewItem In lvwRestoreDatabase.Items
                If lviDatabase.Text = objNodeInfo.strDatabase AndAlso lviDatabase.SubItems.Count > 1 AndAlso lviDatabase.SubItems(1).Text.Trim <> "" Then
                    objInfo.DestinationDatabase = lviDatabase.SubItems(1).Text.Trim
                    Exit For
                End If
            Next

            objInfo.UseNTAuthentication = optRestoreDBWindowsAuthentication.Checked
            If Not objInfo.UseNTAuthentication Then
                objInfo.UserName = txtRestoreSQLUsername.Text
                objInfo.Password = txtRestoreSQLPassword.Text
            End If

            colDatabases.Add(objInfo)
        Next

        Return colDatabases
    End Function

    ''' <summary>
    ''' Tells the engine this restore is the one on screen, sends the request and waits for the
    ''' engine to take it. Then the Run Now tab shows the restore. The tab is reset before the
    ''' request goes, so that what the engine tells of the restore after its reply stays on it.
    ''' </summary>
    Private Sub SendRestoreRequest(ByVal strRequest As String, ByVal intBackupRecordID As Integer)
        SendCurrentDisplayJobMessageToIONengine(intBackupRecordID.ToString)
        ResetExecutionControls()

        Dim strReply As String = SendMessageToIONengineAndWaitForReply(strRequest, MessageTranslator.EventTypes.rsInitiateRestoreReply)
        If strReply = "" Then
            MessageBox.Show("The ION engine did not answer the restore request.  Please try again.", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim stcReply As MessageTranslator.rsRestoreInitiationReply = MessageTranslator.GetInitiateRestoreReply(strReply)
        If Not stcReply.blnSuccess Then
            MessageBox.Show("The restore could not be started - " & stcReply.strMsg, "Restore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        g_objLogger.Log("Restore of operation " & intBackupRecordID.ToString & " started", EventLogEntryType.Information)
        ShowTab(tabRunNow, True)
    End Sub

#End Region

End Class
