Imports System.IO

Partial Public Class frmJobViewer
	Inherits System.Windows.Forms.Form


#Region "Events"
	''' <summary>
	''' Raised in this order while a report is written: Start once, Progress once after the
	''' summary and once per row, WritingToFile once, then Complete.
	''' </summary>
	Private Delegate Sub TextFileCreationStartEventHandler(ByVal intTotal As Integer)
	Private Delegate Sub TextFileCreationProgressEventHandler(ByVal intCompleted As Integer, ByVal intTotal As Integer)
	Private Delegate Sub TextFileWritingToFileEventHandler()
	Private Delegate Sub TextFileCreationCompleteEventHandler()

#End Region


#Region "Apply Icon Delegates"
	''' <summary>
	''' Lets ApplyIconToNode be invoked on the UI thread from a worker thread.
	''' </summary>
	Private Delegate Sub ApplyIconToNode_Delegate(ByVal nod As TreeNode)
#End Region


#Region "Methods"
#Region "Private"
	''' <summary>
	''' The toolbar buttons reuse the form's button handlers. Errors are logged, then shown to
	''' the user.
	''' </summary>
	Private Sub tsbLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoad.Click
		Try
			btnGo_Click(sender, e)

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub tsbBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBrowse.Click
		Try
			btnBrowse_Click(sender, e)

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub WriteIndexesToTextFile(ByVal objBackupRecord As BackupRecords, ByVal objFilesIndex As BackupFilesIndex, ByVal objDatabasesIndex As BackupDatabasesIndex, ByVal objExchageIndexes As BackupExchangeIndex, ByVal strTextFilePath As String, ByVal blnOpenAfterCreate As Boolean)
		'Set to one for the header row
		Const intUIMessageCount As Integer = 1
		Dim intProgress As Integer = 0
		' The total is one unit for the summary plus one per row of each index that is
		' present. For example, 10 files, 2 databases and no Exchange index give 13.
		Dim intTotal As Integer = intUIMessageCount
		Dim lngCount As Integer, lngCount2 As Integer
		Dim lngCount3 As Integer

		If objFilesIndex IsNot Nothing Then intTotal += objFilesIndex.Count
		If objDatabasesIndex IsNot Nothing Then intTotal += objDatabasesIndex.Count
		If objExchageIndexes IsNot Nothing Then intTotal += objExchageIndexes.Count

		' This is raised before the Try, so the Complete event in the Finally block always
		' follows a Start.
		RaiseEvent TextFileCreationStart(intTotal)

		Try

			Dim objStreamWriter As StreamWriter
			Dim strContent As String = ""

			If Not objBackupRecord Is Nothing Then
				strContent &= "Text summary for backup job: " & objBackupRecord.JobName & vbNewLine
				strContent &= "-----------------------------------------------------------------------" & vbNewLine
				strContent &= "Job ID: " & objBackupRecord.JobID & vbNewLine
				strContent &= "Status: " & GetStatusString(objBackupRecord.Status) & vbNewLine
				strContent &= "Backup Type: " & objBackupRecord.BackupType.ToString & vbNewLine
				' A ParentJobID of 0 means no parent, and the line is left out.
				If objBackupRecord.ParentJobID <> 0 Then
					strContent &= "Parent Job ID: " & objBackupRecord.ParentJobID & vbNewLine
				End If
				' For SameAsOriginal output, compression and encryption are printed as None
				' whatever values the record holds.
				If objBackupRecord.OutputType = MessageTranslator.OutputFileTypes.SameAsOriginal Then
					strContent &= "Output type: Same as original" & vbNewLine
					strContent &= "Compression: None" & vbNewLine
					strContent &= "Encryption: None" & vbNewLine
				Else
					strContent &= "Output type: Zip" & vbNewLine
					strContent &= "Compression: " & objBackupRecord.Compression.ToString & vbNewLine
					strContent &= "Encryption: " & objBackupRecord.Encryption.ToString & vbNewLine
				End If
				strContent &= "Destination: " & objBackupRecord.Destination & vbNewLine
				strContent &= "Start Time: " & objBackupRecord.StartTime.ToString & vbNewLine
				strContent &= "End Time: " & objBackupRecord.EndTime.ToString & vbNewLine
				' With this all-"#" format a zero total prints as an empty string. 1234567
				' prints as "1,234,567", using the culture's group separator.
				strContent &= "Total Files: " & objBackupRecord.TotalFiles.ToString("###,###,###") & vbNewLine
				strContent &= "Total File Size: " & Formatter.GetSizeFromByteCount(objBackupRecord.TotalBytes) & vbNewLine
				strContent &= "File Processed: " & objBackupRecord.FilesProcessed & vbNewLine
				strContent &= "File Skipped: " & objBackupRecord.FilesSkipped & vbNewLine
				strContent &= "File Errors: " & objBackupRecord.Errors & vbNewLine
				strContent &= "Message: " & objBackupRecord.Message & vbNewLine
				strContent &= "-----------------------------------------------------------------------" & vbNewLine & vbNewLine

				intProgress += intUIMessageCount
			End If

			' Raised once after the summary even when there is no backup record. In that case
			' progress stays at 0.
			RaiseEvent TextFileCreationProgress(intProgress, intTotal)

			If Not objFilesIndex Is Nothing Then
				For lngCount = 0 To objFilesIndex.Count - 1
					' The ID, Status, path and size properties read the row at
					' CurrentRowPosition, so the position must be set before any of them is
					' read.
					objFilesIndex.CurrentRowPosition = lngCount

					strContent &= "-----------------------------------------------------------------------" & vbNewLine
					strContent &= "File #: " & objFilesIndex.ID.ToString & vbNewLine
					strContent &= "Status: " & objFilesIndex.Status.ToString & vbNewLine
					strContent &= "Source: " & objFilesIndex.SourcePath & vbNewLine
					strContent &= "Source Size: " & Formatter.GetSizeFromByteCount(objFilesIndex.SourceSize) & vbNewLine
					strContent &= "Destination: " & objFilesIndex.DestinationPath & vbNewLine
					strContent &= "Destination Size: " & Formatter.GetSizeFromByteCount(objFilesIndex.DestinationSize) & vbNewLine
					strContent &= "Last Modified Date: " & objFilesIndex.LastModifedDate.ToString & vbNewLine
					strContent &= "Start Time: " & objFilesIndex.StartTime.ToString & vbNewLine
					strContent &= "Processing Time: " & Formatter.GetProcessingTimePrettyString(objFilesIndex.ProcessingTime) & vbNewLine
					Try
						strContent &= "Message: " & objFilesIndex.Message & vbNewLine
					Catch ex As Exception
						'Do Nothing - For versions before the message was added
					End Try
					strContent &= "-----------------------------------------------------------------------" & vbNewLine & vbNewLine

					intProgress += intUIMessageCount
					RaiseEvent TextFileCreationProgress(intProgress, intTotal)
				Next lngCount
			End If

			If Not objDatabasesIndex Is Nothing Then
				For lngCount2 = 0 To objDatabasesIndex.Count - 1
					objDatabasesIndex.CurrentRowPosition = lngCount2

					strContent &= "-----------------------------------------------------------------------" & vbNewLine
					strContent &= "Database #: " & objDatabasesIndex.ID & vbNewLine
					strContent &= "Status: " & objDatabasesIndex.Status.ToString & vbNewLine
					strContent &= "Server Name: " & objDatabasesIndex.ServerName & vbNewLine
					strContent &= "Database: " & objDatabasesIndex.Database & vbNewLine
					strContent &= "Destination: " & objDatabasesIndex.DestinationPath & vbNewLine
					strContent &= "Size: " & Formatter.GetSizeFromByteCount(objDatabasesIndex.DestinationSize) & vbNewLine
					strContent &= "Start Time: " & objDatabasesIndex.StartTime.ToString & vbNewLine
					strContent &= "Processing Time: " & Formatter.GetProcessingTimePrettyString(objDatabasesIndex.ProcessingTime) & vbNewLine
					Try
						strContent &= "Message: " & objDatabasesIndex.Message & vbNewLine
					Catch ex As Exception
						'Do Nothing - For versions before the message was added
					End Try
					strContent &= "-----------------------------------------------------------------------" & vbNewLine & vbNewLine

					intProgress += intUIMessageCount
					RaiseEvent TextFileCreationProgress(intProgress, intTotal)
				Next lngCount2
			End If

			If Not objExchageIndexes Is Nothing Then
				For lngCount3 = 0 To objExchageIndexes.Count - 1
					objExchageIndexes.CurrentRowPosition = lngCount3

					strContent &= "-----------------------------------------------------------------------" & vbNewLine
					strContent &= "Exchange #: " & objExchageIndexes.ID & vbNewLine
					strContent &= "Status: " & objExchageIndexes.Status.ToString & vbNewLine
					strContent &= "Server Name: " & objExchageIndexes.ServerName & vbNewLine
					strContent &= "Storage Group: " & objExchageIndexes.StorageGroup & vbNewLine
					strContent &= "Destination: " & objExchageIndexes.DestinationPath & vbNewLine
					strContent &= "Size: " & Formatter.GetSizeFromByteCount(objExchageIndexes.DestinationSize) & vbNewLine
					strContent &= "Start Time: " & objExchageIndexes.StartTime.ToString & vbNewLine
					strContent &= "Processing Time: " & Formatter.GetProcessingTimePrettyString(objExchageIndexes.ProcessingTime) & vbNewLine
					Try
						strContent &= "Message: " & objExchageIndexes.Message & vbNewLine
					Catch ex As Exception
						'Do Nothing - For versions before the message was added
					End Try
					strContent &= "-----------------------------------------------------------------------" & vbNewLine & vbNewLine

					intProgress += intUIMessageCount
					RaiseEvent TextFileCreationProgress(intProgress, intTotal)
				Next lngCount3
			End If

			RaiseEvent TextFileWritingToFile()
			' Any existing report at this path is replaced.
			If File.Exists(strTextFilePath) Then File.Delete(strTextFilePath)
			objStreamWriter = File.CreateText(strTextFilePath)
			objStreamWriter.Write(strContent)
			objStreamWriter.Close()

			' Notepad is launched only when the file exists after the write and opening was
			' requested.
			If File.Exists(strTextFilePath) Then
				If blnOpenAfterCreate Then
					Shell("notepad " & strTextFilePath & "", AppWinStyle.NormalFocus)
				End If
			End If
		Finally
			' This runs whether the report succeeded or failed, so the progress dialog is
			' closed either way. Any exception still reaches the caller.
			RaiseEvent TextFileCreationComplete()
		End Try
	End Sub

	''' <summary>
	''' Transfer-job variant of the report. It names the destination station instead of a path
	''' and has a single list of file records.
	''' </summary>
	Private Sub WriteIndexesToTextFile(ByVal objBackupRecord As BackupRecords, ByVal objFileRecords As TransferFileRecordVersions, ByVal strTextFilePath As String, ByVal blnOpenAfterCreate As Boolean)
		'Set to one for the header row
		Const intUIMessageCount As Integer = 1
		Dim intProgress As Integer = 0
		Dim intTotal As Integer = intUIMessageCount
		Dim lngCount As Integer

		If objFileRecords IsNot Nothing Then intTotal += objFileRecords.Count

		RaiseEvent TextFileCreationStart(intTotal)

		Try

			Dim objStreamWriter As StreamWriter
			Dim strContent As String = ""

			If Not objBackupRecord Is Nothing Then
				strContent &= "Text summary for backup job: " & objBackupRecord.JobName & vbNewLine
				strContent &= "-----------------------------------------------------------------------" & vbNewLine
				strContent &= "Job ID: " & objBackupRecord.JobID & vbNewLine
				strContent &= "Status: " & GetStatusString(objBackupRecord.Status) & vbNewLine
				' A TransferType other than File or BackupJob writes no Backup Type line.
				If objBackupRecord.TransferType = MessageTranslator.TransferTypes.File Then
					strContent &= "Backup Type: File Transfer" & vbNewLine
				ElseIf objBackupRecord.TransferType = MessageTranslator.TransferTypes.BackupJob Then
					strContent &= "Backup Type: Transfer of Local Backup" & vbNewLine
				End If
				If objBackupRecord.ParentJobID <> 0 Then
					strContent &= "Parent Job ID: " & objBackupRecord.ParentJobID & vbNewLine
				End If
				If objBackupRecord.OutputType = MessageTranslator.OutputFileTypes.SameAsOriginal Then
					strContent &= "Output type: Same as original" & vbNewLine
					strContent &= "Compression: None" & vbNewLine
					' Zip settings do not apply to same-as-original output, so only the
					' transfer encryption is noted.
					strContent &= "Encryption: None (Always encrypted during transfer)" & vbNewLine
				Else
					strContent &= "Output type: Zip" & vbNewLine
					strContent &= "Compression: " & objBackupRecord.Compression.ToString & vbNewLine
					strContent &= "Encryption: " & objBackupRecord.Encryption.ToString & vbNewLine
				End If
				Dim objStationIndex As New StoredStations
				' If the station lookup does not succeed, the raw station ID is printed
				' instead of a name.
				If objStationIndex.SetByID(objBackupRecord.DestinationStationID) = BaseObj.ReturnValue.Success Then
					strContent &= "Destination Station: " & objStationIndex.Name & vbNewLine
				Else
					strContent &= "Destination Station: Unknown ID=" & objBackupRecord.DestinationStationID & vbNewLine
				End If
				strContent &= "Start Time: " & objBackupRecord.StartTime.ToString & vbNewLine
				strContent &= "End Time: " & objBackupRecord.EndTime.ToString & vbNewLine
				strContent &= "Total Files: " & objBackupRecord.TotalFiles.ToString("###,###,###") & vbNewLine
				strContent &= "Total File Size: " & Formatter.GetSizeFromByteCount(objBackupRecord.TotalBytes) & vbNewLine
				strContent &= "File Processed: " & objBackupRecord.FilesProcessed & vbNewLine
				strContent &= "File Skipped: " & objBackupRecord.FilesSkipped & vbNewLine
				strContent &= "File Errors: " & objBackupRecord.Errors & vbNewLine
				strContent &= "Message: " & objBackupRecord.Message & vbNewLine
				strContent &= "-----------------------------------------------------------------------" & vbNewLine & vbNewLine

				intProgress += intUIMessageCount
			End If

			RaiseEvent TextFileCreationProgress(intProgress, intTotal)

			If Not objFileRecords Is Nothing Then
				For lngCount = 0 To objFileRecords.Count - 1
					objFileRecords.CurrentRowPosition = lngCount

					strContent &= "-----------------------------------------------------------------------" & vbNewLine
					strContent &= "File #: " & objFileRecords.ID.ToString & vbNewLine
					strContent &= "Status: " & objFileRecords.Status.ToString & vbNewLine
					strContent &= "Source: " & objFileRecords.SourcePath & vbNewLine
					strContent &= "Source Size: " & Formatter.GetSizeFromByteCount(objFileRecords.SourceFileSize) & vbNewLine
					strContent &= "Destination Size: " & Formatter.GetSizeFromByteCount(objFileRecords.DestinationFileSize) & vbNewLine
					strContent &= "Last Modified Date: " & objFileRecords.LastModified.ToString & vbNewLine
					strContent &= "Backup Time: " & objFileRecords.BackupDate.ToString & vbNewLine
					' If Message throws, only the Message line is dropped; the rest of the
					' entry is kept.
					Try
						strContent &= "Message: " & objFileRecords.Message & vbNewLine
					Catch ex As Exception
						'Do Nothing - For versions before the message was added
					End Try
					strContent &= "-----------------------------------------------------------------------" & vbNewLine & vbNewLine

					intProgress += intUIMessageCount
					RaiseEvent TextFileCreationProgress(intProgress, intTotal)
				Next lngCount
			End If

			RaiseEvent TextFileWritingToFile()
			If File.Exists(strTextFilePath) Then File.Delete(strTextFilePath)
			objStreamWriter = File.CreateText(strTextFilePath)
			objStreamWriter.Write(strContent)
			objStreamWriter.Close()

			If File.Exists(strTextFilePath) Then
				If blnOpenAfterCreate Then
					Shell("notepad " & strTextFilePath & "", AppWinStyle.NormalFocus)
				End If
			End If
		Finally
			RaiseEvent TextFileCreationComplete()
		End Try
	End Sub

	Private Sub frmJobViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Try

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub frmJobViewer_TextFileCreationComplete()
		Try
			' The Start handler may have failed before creating the dialog, so it is closed
			' only if it exists.
			If Not m_objProgressForm Is Nothing Then m_objProgressForm.Close()
			Application.DoEvents()

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub frmJobViewer_TextFileCreationProgress(ByVal intCompleted As Integer, ByVal intTotal As Integer)
		Try
			' ProgressBar.Value throws if set above Maximum, so a count past the total is
			' clamped to a full bar instead.
			If intCompleted <= m_objProgressForm.pbrProgress.Maximum Then
				m_objProgressForm.pbrProgress.Value = intCompleted
			Else
				m_objProgressForm.pbrProgress.Value = m_objProgressForm.pbrProgress.Maximum
			End If
			' The report is built synchronously on the calling thread. DoEvents pumps messages
			' so the dialog repaints between rows.
			Application.DoEvents()

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub frmJobViewer_TextFileCreationStart(ByVal intTotal As Integer)
		Try
			m_objProgressForm = New frmProgress("Compiling backup summary to text...")
			' Value is reset before Maximum changes. The Maximum is at least 1 because the
			' total starts at one, so a Value of 0 is always in range.
			m_objProgressForm.pbrProgress.Value = 0
			m_objProgressForm.pbrProgress.Maximum = intTotal

			' Shown modeless and owned by this form, so report building continues while it is
			' visible.
			m_objProgressForm.Show(Me)
			Application.DoEvents()

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub frmJobViewer_TextFileWritingToFile()
		Try
			' The file write reports no progress of its own, so the bar is filled before the
			' label changes.
			m_objProgressForm.pbrProgress.Value = m_objProgressForm.pbrProgress.Maximum
			Application.DoEvents()

			m_objProgressForm.lblMsg.Text = "Writing text to file.  Please be patient..."
			Application.DoEvents()

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub
#End Region

#Region "Multi-Threaded Subs"
	Private Sub ApplyIconToNode(ByVal nod As TreeNode)
		If Not nod Is Nothing Then
			nod.ImageIndex = GetIconIndexForFile(nod.Name)
			' The selected icon mirrors the normal one, so a node keeps its icon when
			' selected.
			nod.SelectedImageIndex = nod.ImageIndex
		End If
	End Sub

	''' <summary>
	''' Takes Object so it matches the ParameterizedThreadStart signature. Only direct children
	''' whose ImageKey is "Unknown" are updated; grandchildren are not visited.
	''' </summary>
	Private Sub ApplyIconsToChildNodes(ByVal nodObject As Object)
		Dim nod As TreeNode
		Dim lngCount As Integer

		Try
			' A non-TreeNode argument throws InvalidCastException here. It is caught below and
			' only logged.
			nod = CType(nodObject, TreeNode)

			For lngCount = 0 To nod.Nodes.Count - 1
				If nod.Nodes(lngCount).ImageKey = "Unknown" Then
					' TreeNode properties may only be changed on the thread that owns the
					' control. Off that thread, each node is marshalled with a blocking
					' Invoke.
					If Me.InvokeRequired Then
						Dim d As New ApplyIconToNode_Delegate(AddressOf ApplyIconToNode)
						Me.Invoke(d, New Object() {nod.Nodes(lngCount)})
					Else
						ApplyIconToNode(nod.Nodes(lngCount))
					End If
				End If
			Next lngCount
		Catch ex As Exception
			' Errors are logged without a message box, since this may run off the UI thread.
			g_objLogger.Log("Error applying icon to node - " & ex.Message, EventLogEntryType.Error)
		End Try
	End Sub
#End Region
#End Region
End Class
