' Loads and displays the record of one backup, transfer, receive or restore operation. The record
' comes either from one of the ShowDialog overloads or from an operation folder chosen in the
' form. Each load clears the record and index fields held from before, keeps the new ones, fills
' the shared summary boxes and limits the tab control to the pages that suit that record kind. The
' details tree is built on first entry to its tab from whichever index fields are set, grouping
' file rows by status and message. File icons are then filled in on a worker thread that passes
' each node update back to the UI thread. Saving builds a plain-text report in memory from the
' backup record and its indexes or transfer file records, raising start, progress, writing and
' complete events that drive a progress form.
Imports System.IO

Partial Public Class frmJobViewer
	Inherits System.Windows.Forms.Form


#Region "Events"
	''' <summary>
	''' Signatures of the four notifications the two WriteIndexesToTextFile overloads raise: start
	''' carries the total step count, progress carries the completed and total counts, and writing
	''' and complete carry nothing.
	''' </summary>
	Private Delegate Sub TextFileCreationStartEventHandler(ByVal intTotal As Integer)
	Private Delegate Sub TextFileCreationProgressEventHandler(ByVal intCompleted As Integer, ByVal intTotal As Integer)
	Private Delegate Sub TextFileWritingToFileEventHandler()
	Private Delegate Sub TextFileCreationCompleteEventHandler()

#End Region


#Region "Apply Icon Delegates"
	''' <summary>
	''' Lets ApplyIconsToChildNodes, which runs on a worker thread, hand one node to ApplyIconToNode
	''' through Me.Invoke, so the node and the image list are changed on the UI thread.
	''' </summary>
	Private Delegate Sub ApplyIconToNode_Delegate(ByVal nod As TreeNode)
#End Region


#Region "Member Variables"
	''' <summary>
	''' True once tvwDetails holds the nodes of the loaded record. The tree is built the first
	''' time tabDetails is entered and again after each load.
	''' </summary>
	Private m_blnDetailsBuilt As Boolean = False

	''' <summary>
	''' The index file names the engine writes into a backup operation folder and a receive
	''' folder.
	''' </summary>
	Private Const m_strBACKUP_RECORD_FILE As String = "BackupRecord.xml"
	Private Const m_strFILE_INDEX_FILE As String = "FileIndex.xml"
	Private Const m_strDATABASE_INDEX_FILE As String = "DatabaseIndex.xml"
	Private Const m_strEXCHANGE_INDEX_FILE As String = "ExchangeIndex.xml"
	Private Const m_strRECEIVE_RECORD_FILE As String = "ReceiveRecord.xml"
	''' <summary>
	''' Receive folders have only this one index, so a receive load adds no database or Exchange
	''' roots to the details tree.
	''' </summary>
	Private Const m_strRECEIVE_FILE_INDEX_FILE As String = "ReceiveFileIndex.xml"
#End Region


#Region "Constructors"
	''' <summary>
	''' The viewer reads records through the given engine connection. The status captions are
	''' assigned here, before any record is loaded, because the details tree and the group
	''' matching read them.
	''' </summary>
	Friend Sub New(ByVal rmsIONengine As RemoteStation)

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Kept for every record and index object the form creates later, such as the records read
		' in LoadFolder and the station lookup in FillBackupSummary.
		m_rmsIONengine = rmsIONengine

		' Captions of the groups in the details tree.
		m_strALL_FILES = "All Files"
		' These captions also become the Tag of group nodes, which FindOrAddGroup matches on and
		' UpdateGroupCounts puts in front of the count, so rows that map to the same caption under
		' one parent share a single group.
		m_strSUCCESS = "Backed Up"
		m_strEXCLUDED = "Excluded"
		m_strSKIPPED = "Skipped"
		m_strDELETED = "Deleted"
		m_strPENDING = "Pending"
		m_strNOT_PERMITTED = "Access Not Permitted"
		m_strALREADY_PROCESSED = "Already Processed"
		m_strFILE_NOT_FOUND = "File Not Found"
		m_strFILE_NOT_UPDATED = "Not Changed Since Last Backup"
		m_strEXPLICITLY_EXCLUDED = "Explicitly Excluded"
		m_strOTHER_ERROR = "Other Errors"

		' Messages of a skipped file, matched against the Message of an index row to pick its
		' group. Not found, not updated and excluded are the texts the engine's JobProcess
		' writes.
		m_strSOURCE_FILE_ACCESS_NOT_PERMITTED = "Access to the source file is not permitted"
		' GetGroupCaptionForFile compares a row's message with these texts by exact,
		' case-sensitive equality, so any other wording sends the row to Excluded or Other Errors
		' instead.
		m_strSOURCE_FILE_ALREADY_PROCESSED = "Source file was already processed"
		m_strSOURCE_FILE_NOT_FOUND = "Source file could not be found"
		m_strSOURCE_FILE_NOT_UPDATED = "Source file has not changed since it was last backed up"
		m_strSOURCE_FILE_EXCLUDED = "Excluded by rule"

		' Nothing is loaded yet: only the awaiting page shows, and there is nothing to save.
		ShowTabs(tabAwaiting)
		tsbSaveToTextFile.Enabled = False
		' txtFileName_TextChanged enables tsbLoad together with btnLoad once the box holds
		' non-blank text.
		tsbLoad.Enabled = False

	End Sub
#End Region


#Region "ShowDialog"
	''' <summary>
	''' Shows the summary of one restore operation, read by its ID.
	''' </summary>
	Friend Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal intRestoreRecordID As Integer) As DialogResult

		' The restore record is read by ID through the engine before the form opens.
		' FillRestoreSummary clears the loaded records and then keeps this same object again.
		m_objRestoreOperation = New RestoreRecords(intRestoreRecordID, m_rmsIONengine)
		FillRestoreSummary(m_objRestoreOperation)

		' All loading happens before the modal loop starts, so the form opens already showing its
		' pages. An exception thrown while loading reaches the caller, and the form is not shown.
		Return MyBase.ShowDialog(owner)

	End Function

	''' <summary>
	''' Shows one backup or transfer run. A backup's indexes are read from the run's destination
	''' folder; a transfer's file records are read through the engine.
	''' </summary>
	Friend Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal objBackupRecord As BackupRecords) As DialogResult

		' For a transfer the folder is still worked out, but LoadBackupRecord uses it only to show
		' it in txtFileName.
		LoadBackupRecord(objBackupRecord, BackupRecordFolder(objBackupRecord))

		Return MyBase.ShowDialog(owner)

	End Function

	''' <summary>
	''' Shows one receive operation with the file index kept in its receive folder.
	''' </summary>
	Friend Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal objReceiveRecord As ReceiveRecords) As DialogResult

		' The receive record's Location serves as its folder, with a separator appended so the
		' index file name can be joined directly.
		LoadReceiveRecord(objReceiveRecord, Formatter.AppendDirectorySeparatorIfNecessary(objReceiveRecord.Location))

		Return MyBase.ShowDialog(owner)

	End Function
#End Region


#Region "Event Handlers"
	''' <summary>
	''' Picks the operation folder into txtFileName; its TextChanged enables Load.
	''' </summary>
	Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
		Try
			Dim dlgFolder As New FolderBrowserDialog
			dlgFolder.Description = "Select the folder of a backup, transfer or receive operation"
			' The dialog starts at the current text only when that names an existing folder;
			' otherwise it opens at its default.
			If Directory.Exists(txtFileName.Text) Then dlgFolder.SelectedPath = txtFileName.Text

			If dlgFolder.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				txtFileName.Text = dlgFolder.SelectedPath
			End If

		Catch ex As Exception
			g_objLogger.Log(ex)
			' Every handler here logs the exception and shows its message, with the method that
			' threw as the caption.
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Loads the folder named in txtFileName: a backup folder holds BackupRecord.xml and its
	''' indexes, a receive folder holds ReceiveRecord.xml and ReceiveFileIndex.xml.
	''' </summary>
	Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
		Try
			Me.Cursor = Cursors.WaitCursor

			' Trim removes spaces around a pasted path, matching the blank test in
			' txtFileName_TextChanged.
			LoadFolder(txtFileName.Text.Trim)

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		Finally
			' Runs in Finally, so the cursor returns to normal even when the folder fails to load.
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub txtFileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFileName.TextChanged
		Try
			' Text made only of whitespace counts as empty, so Load stays disabled until a path is
			' typed or picked.
			btnLoad.Enabled = (txtFileName.Text.Trim <> "")
			tsbLoad.Enabled = btnLoad.Enabled

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' The details tree can hold thousands of rows, so it is built only when first shown.
	''' </summary>
	Private Sub tabDetails_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabDetails.Enter
		Try
			' ClearLoadedRecords clears this flag, so each new load is built once. The flag is set
			' only after BuildDetailsTree returns, so a build that throws is tried again the next
			' time the tab is entered.
			If Not m_blnDetailsBuilt Then
				Me.Cursor = Cursors.WaitCursor
				BuildDetailsTree()
				m_blnDetailsBuilt = True
			End If

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' File icons are looked up on a worker thread for the children of the node being expanded.
	''' </summary>
	Private Sub tvwDetails_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwDetails.BeforeExpand
		Try
			' A new thread starts for every expansion, including repeated expansions of the same
			' node. ApplyIconsToChildNodes changes only the children still keyed Unknown.
			Dim thdIcons As New Threading.Thread(AddressOf ApplyIconsToChildNodes)
			' A background thread does not keep the process running if the form closes while icons
			' are still being looked up.
			thdIcons.IsBackground = True
			' The node is passed as the thread's Object argument, matching the parameterized
			' thread start signature of ApplyIconsToChildNodes.
			thdIcons.Start(e.Node)

		Catch ex As Exception
			' Only logged, so a failure to start the icon thread does not stop the node from
			' expanding; its children keep the Unknown image.
			g_objLogger.Log(ex)
		End Try
	End Sub

	Private Sub tsbSaveToTextFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveToTextFile.Click
		Try
			Dim dlgSave As New SaveFileDialog
			dlgSave.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
			dlgSave.DefaultExt = "txt"
			dlgSave.AddExtension = True
			If m_objBackupRecord IsNot Nothing Then
				' m_objBackupRecord is set only by backup and transfer loads. A job name that
				' cannot be read gives the name ".txt".
				dlgSave.FileName = GetValueOrBlank(Function() m_objBackupRecord.JobName) & ".txt"
			End If

			If dlgSave.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				' The report is opened in Notepad afterwards, which exists only on Windows.
				SaveToTextFile(dlgSave.FileName, Environment.OSVersion.Platform <> PlatformID.Unix)
			End If

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub
#End Region


#Region "Loading"
	''' <summary>
	''' Loads an operation folder. Throws when the folder holds neither a backup record nor a
	''' receive record.
	''' </summary>
	Friend Sub LoadFolder(ByVal strFolder As String)

		' With the separator appended, each record and index file name can be joined directly, and
		' both loaders receive the path in this form.
		Dim strPath As String = Formatter.AppendDirectorySeparatorIfNecessary(strFolder)

		' The backup record is tested first, so a folder holding both record files loads as a
		' backup or transfer.
		If File.Exists(strPath & m_strBACKUP_RECORD_FILE) Then
			Dim objBackupRecord As New BackupRecords(m_rmsIONengine)
			objBackupRecord.SetFromFile(strPath & m_strBACKUP_RECORD_FILE)
			LoadBackupRecord(objBackupRecord, strPath)

		ElseIf File.Exists(strPath & m_strRECEIVE_RECORD_FILE) Then
			Dim objReceiveRecord As New ReceiveRecords(m_rmsIONengine)
			' The receive record file is read as a plain DataSet and its first table is handed to
			' the record. Position 0 makes the properties read the first row, and a file with no
			' tables throws at Tables(0).
			Dim dstRecord As New DataSet
			dstRecord.ReadXml(strPath & m_strRECEIVE_RECORD_FILE)
			objReceiveRecord.DataTable = dstRecord.Tables(0)
			objReceiveRecord.CurrentRowPosition = 0
			LoadReceiveRecord(objReceiveRecord, strPath)

		Else
			' The exception carries the folder path as its FileName; btnGo_Click shows its message
			' to the user.
			Throw New FileNotFoundException("The folder holds no " & m_strBACKUP_RECORD_FILE & " or " & m_strRECEIVE_RECORD_FILE & ". Please choose the folder of a backup, transfer or receive operation.", strPath)
		End If

	End Sub

	''' <summary>
	''' The operation folder of a backup run is its Destination.
	''' </summary>
	Private Function BackupRecordFolder(ByVal objBackupRecord As BackupRecords) As String
		' GetValueOrBlank turns a missing or unreadable Destination into an empty string before
		' the separator is added.
		Return Formatter.AppendDirectorySeparatorIfNecessary(GetValueOrBlank(Function() objBackupRecord.Destination))
	End Function

	''' <summary>
	''' Keeps the record, reads the indexes that belong to it and fills the summary. A transfer
	''' has no index files: its file records are read through the engine by the record's ID.
	''' </summary>
	Private Sub LoadBackupRecord(ByVal objBackupRecord As BackupRecords, ByVal strFolder As String)

		' Clearing first leaves no index from an earlier load. BuildDetailsTree and SaveToTextFile
		' choose their source by which fields are not Nothing, so a field left over would add a
		' wrong root or pick the wrong report.
		ClearLoadedRecords()
		m_objBackupRecord = objBackupRecord

		' JobType is compared as text with the enum name, so a record whose JobType cannot be read
		' is treated as a backup.
		If GetValueOrBlank(Function() objBackupRecord.JobType) = Job.JobTypes.Transfer.ToString Then
			m_objTransferFileRecords = New TransferFileRecordVersions(m_rmsIONengine)
			' Transfer file records are fetched by the backup record's ID, so the folder plays no
			' part in what is listed for a transfer.
			m_objTransferFileRecords.SetByBackupRecordID(objBackupRecord.ID)
		Else
			' An index the engine left out (it deletes empty ones) stays Nothing.
			m_objFileIndex = OpenIndex(strFolder & m_strFILE_INDEX_FILE, Function(strPath As String) New BackupFilesIndex(strPath, False))
			m_objDatabaseIndex = OpenIndex(strFolder & m_strDATABASE_INDEX_FILE, Function(strPath As String) New BackupDatabasesIndex(strPath, False))
			m_objExchangeIndex = OpenIndex(strFolder & m_strEXCHANGE_INDEX_FILE, Function(strPath As String) New BackupExchangeIndex(strPath, False))
		End If

		' The box is updated only with a non-empty folder that differs from it. Setting it raises
		' txtFileName_TextChanged, which enables Load for that folder.
		If strFolder <> "" AndAlso txtFileName.Text <> strFolder Then txtFileName.Text = strFolder

		FillBackupSummary(objBackupRecord)
		' Backup and transfer runs use the same summary page as receive operations; the restore
		' page is removed.
		ShowTabs(tabBackupSummary, tabDetails)
		' Save is enabled for both backup and transfer runs; SaveToTextFile picks the report
		' overload by which fields are set.
		tsbSaveToTextFile.Enabled = True

	End Sub

	''' <summary>
	''' Works like LoadBackupRecord for a receive operation: it clears earlier records, keeps this
	''' one and its ReceiveFileRecordIndex, and fills the shared summary page with receive values.
	''' Save is disabled because SaveToTextFile has no receive report and would throw.
	''' </summary>
	Private Sub LoadReceiveRecord(ByVal objReceiveRecord As ReceiveRecords, ByVal strFolder As String)

		ClearLoadedRecords()
		m_objReceiveRecord = objReceiveRecord

		m_objReceiveFileIndex = OpenIndex(strFolder & m_strRECEIVE_FILE_INDEX_FILE, Function(strPath As String) New ReceiveFileRecordIndex(strPath, False))

		If strFolder <> "" AndAlso txtFileName.Text <> strFolder Then txtFileName.Text = strFolder

		FillReceiveSummary(objReceiveRecord)
		ShowTabs(tabBackupSummary, tabDetails)
		tsbSaveToTextFile.Enabled = False

	End Sub

	''' <summary>
	''' Reads one index file, or returns Nothing when there is none. While a run is in progress
	''' an index may still be empty, which the index classes refuse to read; the run is then
	''' shown without it.
	''' </summary>
	Private Function OpenIndex(Of T As Class)(ByVal strPath As String, ByVal fnOpen As Func(Of String, T)) As T
		' A missing file returns Nothing without logging; only a file that exists but fails to
		' open is logged.
		If Not File.Exists(strPath) Then Return Nothing
		Try
			' fnOpen lets this one method open any of the four index classes; each caller's lambda
			' passes False as the second constructor argument.
			Return fnOpen(strPath)
		Catch ex As Exception
			g_objLogger.Log(ex, "Index not loaded - " & strPath)
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Sets all nine record and index fields to Nothing and empties the tree. Clearing
	''' m_blnDetailsBuilt makes the next entry to tabDetails build the tree again from the newly
	''' loaded fields.
	''' </summary>
	Private Sub ClearLoadedRecords()
		m_objBackupRecord = Nothing
		m_objFileIndex = Nothing
		m_objDatabaseIndex = Nothing
		m_objExchangeIndex = Nothing
		m_objTransferFileRecords = Nothing
		m_objTransferDatabaseRecords = Nothing
		m_objReceiveRecord = Nothing
		m_objReceiveFileIndex = Nothing
		m_objRestoreOperation = Nothing

		tvwDetails.Nodes.Clear()
		m_blnDetailsBuilt = False
	End Sub

	''' <summary>
	''' Only the given pages stay in the tab control, in the designer's order.
	''' </summary>
	Private Sub ShowTabs(ByVal ParamArray tabPages() As TabPage)
		' This array fixes the order in which pages are added back, whatever the order of the
		' arguments. Removed pages are only taken out of the collection, not disposed, so a later
		' call can add them again.
		Dim tabAll() As TabPage = {tabAwaiting, tabBackupSummary, tabRestore, tabDetails}

		tbcViewer.SuspendLayout()
		tbcViewer.TabPages.Clear()
		For Each tabPage As TabPage In tabAll
			If Array.IndexOf(tabPages, tabPage) >= 0 Then tbcViewer.TabPages.Add(tabPage)
		Next
		tbcViewer.ResumeLayout()

		' Index 0 selects the first page shown. For a backup that is the summary, so tabDetails is
		' entered, and its tree built, only when the user picks it.
		If tbcViewer.TabPages.Count > 0 Then tbcViewer.SelectedIndex = 0
	End Sub
#End Region


#Region "Summary"
	''' <summary>
	''' A record read from XML has no column for a value that was null when it was written, so
	''' each value is read on its own and a missing one shows blank.
	''' </summary>
	Private Function GetValueOrBlank(Of T)(ByVal fnValue As Func(Of T)) As String
		' Any exception in the lambda, such as a missing column or a failed conversion, becomes
		' blank, so one bad field does not stop the rest of the summary from filling.
		Try
			Dim objValue As T = fnValue()
			' For a value type T this test is false, so, for example, an Integer 0 shows "0"
			' rather than blank.
			If objValue Is Nothing Then Return ""
			Return objValue.ToString
		Catch ex As Exception
			Return ""
		End Try
	End Function

	Private Sub FillBackupSummary(ByVal objRecord As BackupRecords)

		' Worked out once and used for both the type caption and the destination lookup.
		Dim blnTransfer As Boolean = (GetValueOrBlank(Function() objRecord.JobType) = Job.JobTypes.Transfer.ToString)

		txtBackupName.Text = GetValueOrBlank(Function() objRecord.JobName)
		txtBackupStatus.Text = GetValueOrBlank(Function() GetStatusString(objRecord.Status))
		txtType.Text = GetValueOrBlank(Function() objRecord.JobType)

		If blnTransfer Then
			' TransferType is matched by enum name; an unreadable or unlisted value leaves the
			' type blank.
			Select Case GetValueOrBlank(Function() objRecord.TransferType)
				Case MessageTranslator.TransferTypes.File.ToString
					txtBackupType.Text = "File Transfer"
				Case MessageTranslator.TransferTypes.BackupJob.ToString
					txtBackupType.Text = "Transfer of Local Backup"
				Case Else
					txtBackupType.Text = ""
			End Select
		Else
			txtBackupType.Text = GetValueOrBlank(Function() objRecord.BackupType)
		End If

		' Only Zip output has compression and encryption settings to show. Any other or unreadable
		' output type shows "Same as original" and None for both.
		If GetValueOrBlank(Function() objRecord.OutputType) = MessageTranslator.OutputFileTypes.Zip.ToString Then
			txtBackupOutputFileType.Text = "Zip"
			txtBackupCompression.Text = GetValueOrBlank(Function() objRecord.Compression)
			txtBackupEncryption.Text = GetValueOrBlank(Function() objRecord.Encryption)
		Else
			txtBackupOutputFileType.Text = "Same as original"
			txtBackupCompression.Text = "None"
			txtBackupEncryption.Text = "None"
		End If

		txtBackupStartTime.Text = GetValueOrBlank(Function() objRecord.StartTime)
		txtBackupEndTime.Text = GetValueOrBlank(Function() objRecord.EndTime)
		' The time taken is EndTime minus StartTime in milliseconds; if either value is missing,
		' the lambda throws and the box stays blank. For example, 10:00:00 to 10:02:30 passes
		' 150000 to the formatter.
		txtBackupTimeTaken.Text = GetValueOrBlank(Function() Formatter.GetProcessingTimePrettyString(CLng((objRecord.EndTime - objRecord.StartTime).TotalMilliseconds)))

		' The designer hides the parent job and message captions: they show only when there is
		' one.
		txtBackupParentJob.Text = GetValueOrBlank(Function() objRecord.ParentJobName)
		ShowSummaryRow(lblBackupParentJobName, txtBackupParentJob)

		txtBackupTotalFiles.Text = GetValueOrBlank(Function() objRecord.TotalFiles)
		txtBackupFilesProcessed.Text = GetValueOrBlank(Function() objRecord.FilesProcessed)
		txtBackupFilesSkipped.Text = GetValueOrBlank(Function() objRecord.FilesSkipped)
		txtBackupFileErrors.Text = GetValueOrBlank(Function() objRecord.Errors)
		' The rate is worked from the displayed strings, so a blank count gives a blank rate
		' rather than an error.
		txtBackupSuccessRate.Text = GetSuccessRate(GetValueOrBlank(Function() objRecord.FilesProcessed), GetValueOrBlank(Function() objRecord.TotalFiles))

		txtBackupExpectedSize.Text = GetValueOrBlank(Function() Formatter.GetSizeFromByteCount(objRecord.TotalBytes))
		txtBackupActualSize.Text = GetValueOrBlank(Function() Formatter.GetSizeFromByteCount(objRecord.ActualBytes))
		txtFilesVerified.Text = GetValueOrBlank(Function() objRecord.VerifiedFiles)
		txtVerificationFailures.Text = GetValueOrBlank(Function() objRecord.VerificationFailures)

		If blnTransfer Then
			' A transfer goes to a station, not a folder.
			Dim intStationID As Integer = 0
			' TryParse leaves intStationID at 0 when the value is blank or not a number, and 0 is
			' then looked up; if that lookup fails, 0 appears in the Unknown text.
			Integer.TryParse(GetValueOrBlank(Function() objRecord.DestinationStationID), intStationID)
			Dim objStation As New StoredStations(m_rmsIONengine)
			' Any return other than Success is treated as not found.
			If objStation.SetByID(intStationID) = BaseObj.ReturnValue.Success Then
				txtBackupDestination.Text = objStation.Name
			Else
				txtBackupDestination.Text = "Unknown station ID=" & intStationID
			End If
		Else
			txtBackupDestination.Text = GetValueOrBlank(Function() objRecord.Destination)
		End If

		txtBackupMessage.Text = GetValueOrBlank(Function() objRecord.Message)
		ShowSummaryRow(lblBackupMessageName, txtBackupMessage)

	End Sub

	''' <summary>
	''' An empty box hides both itself and its caption, so an optional value with nothing to show
	''' takes no visible row.
	''' </summary>
	Private Sub ShowSummaryRow(ByVal lblCaption As Label, ByVal txtValue As TextBox)
		Dim blnShow As Boolean = (txtValue.Text <> "")
		lblCaption.Visible = blnShow
		txtValue.Visible = blnShow
	End Sub

	''' <summary>
	''' Fills the same boxes as FillBackupSummary from a receive record. StartDate, EndDate,
	''' BytesProcessed and Location fill the time, actual size and destination boxes, and the type
	''' reads Receive. The parent job and verification boxes are cleared so values from an earlier
	''' load do not remain.
	''' </summary>
	Private Sub FillReceiveSummary(ByVal objRecord As ReceiveRecords)

		txtBackupName.Text = GetValueOrBlank(Function() objRecord.JobName)
		txtBackupStatus.Text = GetValueOrBlank(Function() GetReceiveStatusString(objRecord.Status))
		txtType.Text = "Receive"

		Select Case GetValueOrBlank(Function() objRecord.TransferType)
			Case MessageTranslator.TransferTypes.File.ToString
				txtBackupType.Text = "File Transfer"
			Case MessageTranslator.TransferTypes.BackupJob.ToString
				txtBackupType.Text = "Transfer of Local Backup"
			Case Else
				txtBackupType.Text = ""
		End Select

		If GetValueOrBlank(Function() objRecord.OutputType) = MessageTranslator.OutputFileTypes.Zip.ToString Then
			txtBackupOutputFileType.Text = "Zip"
			txtBackupCompression.Text = GetValueOrBlank(Function() objRecord.Compression)
			txtBackupEncryption.Text = GetValueOrBlank(Function() objRecord.Encryption)
		Else
			txtBackupOutputFileType.Text = "Same as original"
			txtBackupCompression.Text = "None"
			txtBackupEncryption.Text = "None"
		End If

		txtBackupStartTime.Text = GetValueOrBlank(Function() objRecord.StartDate)
		txtBackupEndTime.Text = GetValueOrBlank(Function() objRecord.EndDate)
		txtBackupTimeTaken.Text = GetValueOrBlank(Function() Formatter.GetProcessingTimePrettyString(CLng((objRecord.EndDate - objRecord.StartDate).TotalMilliseconds)))
		txtBackupParentJob.Text = ""
		ShowSummaryRow(lblBackupParentJobName, txtBackupParentJob)

		txtBackupTotalFiles.Text = GetValueOrBlank(Function() objRecord.TotalFiles)
		txtBackupFilesProcessed.Text = GetValueOrBlank(Function() objRecord.FilesProcessed)
		txtBackupFilesSkipped.Text = GetValueOrBlank(Function() objRecord.FilesSkipped)
		txtBackupFileErrors.Text = GetValueOrBlank(Function() objRecord.Errors)
		txtBackupSuccessRate.Text = GetSuccessRate(GetValueOrBlank(Function() objRecord.FilesProcessed), GetValueOrBlank(Function() objRecord.TotalFiles))

		txtBackupExpectedSize.Text = GetValueOrBlank(Function() Formatter.GetSizeFromByteCount(objRecord.TotalBytes))
		txtBackupActualSize.Text = GetValueOrBlank(Function() Formatter.GetSizeFromByteCount(objRecord.BytesProcessed))
		txtFilesVerified.Text = ""
		txtVerificationFailures.Text = ""

		txtBackupDestination.Text = GetValueOrBlank(Function() objRecord.Location)
		txtBackupMessage.Text = GetValueOrBlank(Function() objRecord.Message)
		ShowSummaryRow(lblBackupMessageName, txtBackupMessage)

	End Sub

	''' <summary>
	''' The restore record has no job name or file count of its own: the name comes from the
	''' backup run it restored, the count from its restore files.
	''' </summary>
	Private Sub FillRestoreSummary(ByVal objRecord As RestoreRecords)

		' This method clears the loaded records itself because the restore ShowDialog calls it
		' directly, not through a loader.
		ClearLoadedRecords()
		m_objRestoreOperation = objRecord

		Dim objBackupRecord As New BackupRecords(m_rmsIONengine)
		' The job name comes from the backup run the restore used; if that record cannot be read,
		' the label is blank.
		If objBackupRecord.SetByID(objRecord.BackupRecordID) = BaseObj.ReturnValue.Success Then
			lblRestoreJobName.Text = GetValueOrBlank(Function() objBackupRecord.JobName)
		Else
			lblRestoreJobName.Text = ""
		End If

		Dim objRestoreFiles As New RestoreFiles(m_rmsIONengine)
		' The count is the number of restore file rows found for this restore's ID, not a field of
		' the restore record.
		objRestoreFiles.SetByRestoreRecordID(objRecord.ID)
		lblRestoreFilesRestored.Text = objRestoreFiles.Count.ToString

		lblRestoreStartTime.Text = GetValueOrBlank(Function() objRecord.StartDate)
		lblRestoreEndTime.Text = GetValueOrBlank(Function() objRecord.EndDate)
		lblRestoredFrom.Text = GetValueOrBlank(Function() objRecord.Source)
		lblRestoredTo.Text = GetValueOrBlank(Function() objRecord.Destination)
		lblRestoreMessage.Text = GetValueOrBlank(Function() objRecord.Message)

		' Only the restore page shows, so a restore has no details tree, and nothing here enables
		' Save.
		ShowTabs(tabRestore)

	End Sub

	''' <summary>
	''' Processed files as a share of all files, e.g. 3 of 4 gives "75%". Blank when there are
	''' no files.
	''' </summary>
	Private Function GetSuccessRate(ByVal strProcessed As String, ByVal strTotal As String) As String
		' IsNumeric guards both CDbl calls, and a zero total returns blank instead of dividing by
		' zero. The "0%" format multiplies by 100 and rounds, so 2 of 3 gives 0.6667 and "67%".
		If Not IsNumeric(strProcessed) OrElse Not IsNumeric(strTotal) OrElse CDbl(strTotal) = 0 Then Return ""
		Return (CDbl(strProcessed) / CDbl(strTotal)).ToString("0%")
	End Function

	''' <summary>
	''' The same texts as BackupRecords.GetPrettyDataView.
	''' </summary>
	Private Function GetStatusString(ByVal enmStatus As BackupRecords.JobRunStatuses) As String
		Select Case enmStatus
			Case BackupRecords.JobRunStatuses.Completed
				Return "Completed"
			Case BackupRecords.JobRunStatuses.CompletedWithErrors
				Return "Completed with Errors"
			Case BackupRecords.JobRunStatuses.Incomplete
				Return "Incomplete"
			Case BackupRecords.JobRunStatuses.InProgress
				Return "In Progress"
			Case BackupRecords.JobRunStatuses.StoppedByError
				Return "Stopped by Error"
			Case BackupRecords.JobRunStatuses.StoppedByUser
				Return "Stopped by User"
			Case Else
				' Any other value falls back to the enum's ToString, which is its name, or its
				' number when the value has no name.
				Return enmStatus.ToString
		End Select
	End Function

	''' <summary>
	''' Complete maps to "Completed" so receive and backup summaries read alike; other values fall
	''' back to ToString.
	''' </summary>
	Private Function GetReceiveStatusString(ByVal enmStatus As ReceiveRecords.ReceiveRecordStatuses) As String
		Select Case enmStatus
			Case ReceiveRecords.ReceiveRecordStatuses.Complete
				Return "Completed"
			Case ReceiveRecords.ReceiveRecordStatuses.Incomplete
				Return "Incomplete"
			Case ReceiveRecords.ReceiveRecordStatuses.InProgress
				Return "In Progress"
			Case ReceiveRecords.ReceiveRecordStatuses.StoppedByError
				Return "Stopped by Error"
			Case ReceiveRecords.ReceiveRecordStatuses.StoppedByUser
				Return "Stopped by User"
			Case Else
				Return enmStatus.ToString
		End Select
	End Function
#End Region


#Region "Details"
	''' <summary>
	''' One root per kind of index: files grouped by what happened to them, databases and
	''' Exchange storage groups. File nodes are named by their path and start with the "Unknown"
	''' image, which ApplyIconsToChildNodes replaces when their group is expanded.
	''' </summary>
	Friend Sub BuildDetailsTree()

		' BeginUpdate stops repainting while thousands of nodes are added; EndUpdate in Finally
		' turns it back on even if a row throws.
		tvwDetails.BeginUpdate()
		Try
			' Clearing again here keeps a direct call from adding a second set of roots next to
			' the ones an earlier build made.
			tvwDetails.Nodes.Clear()

			' After a load, at most one of the three file sources is set: the file index for a
			' backup, the transfer records for a transfer, or the receive index for a receive. Its
			' All Files root is added even when it has no rows.
			If m_objFileIndex IsNot Nothing Then
				Dim nodFiles As TreeNode = AddGroupNode(tvwDetails.Nodes, m_strALL_FILES, "FileIndex")
				For intRow As Integer = 0 To m_objFileIndex.Count - 1
					' Each index exposes one row at a time, so moving CurrentRowPosition makes
					' SourcePath, Status and Message read row intRow.
					m_objFileIndex.CurrentRowPosition = intRow
					' Message goes through GetValueOrBlank because a row whose message was null
					' has no value to read; such a row is grouped as if its message were blank.
					AddFileNode(nodFiles, m_objFileIndex.SourcePath, m_objFileIndex.Status, GetValueOrBlank(Function() m_objFileIndex.Message))
				Next
				' Counted once after all rows are added, so every group caption shows its final
				' total.
				UpdateGroupCounts(nodFiles)
			End If

			If m_objTransferFileRecords IsNot Nothing Then
				Dim nodFiles As TreeNode = AddGroupNode(tvwDetails.Nodes, m_strALL_FILES, "FileIndex")
				For intRow As Integer = 0 To m_objTransferFileRecords.Count - 1
					m_objTransferFileRecords.CurrentRowPosition = intRow
					' The file record statuses have the file index statuses' values 0 to 6.
					AddFileNode(nodFiles, m_objTransferFileRecords.SourcePath, CType(CInt(m_objTransferFileRecords.Status), BackupFilesIndex.FileIndexStatuses), GetValueOrBlank(Function() m_objTransferFileRecords.Message))
				Next
				UpdateGroupCounts(nodFiles)
			End If

			If m_objReceiveFileIndex IsNot Nothing Then
				Dim nodFiles As TreeNode = AddGroupNode(tvwDetails.Nodes, m_strALL_FILES, "FileIndex")
				For intRow As Integer = 0 To m_objReceiveFileIndex.Count - 1
					m_objReceiveFileIndex.CurrentRowPosition = intRow
					AddFileNode(nodFiles, m_objReceiveFileIndex.SourcePath, m_objReceiveFileIndex.Status, GetValueOrBlank(Function() m_objReceiveFileIndex.Message))
				Next
				UpdateGroupCounts(nodFiles)
			End If

			' Database and Exchange roots are added only when their index has rows, unlike the All
			' Files root.
			If m_objDatabaseIndex IsNot Nothing AndAlso m_objDatabaseIndex.Count > 0 Then
				Dim nodDatabases As TreeNode = AddGroupNode(tvwDetails.Nodes, "Databases", "Database")
				For intRow As Integer = 0 To m_objDatabaseIndex.Count - 1
					m_objDatabaseIndex.CurrentRowPosition = intRow
					Dim strImageKey As String = "Database"
					' Only BackedUp and SkippedDueToError change the image; every other status
					' keeps the plain Database image.
					Select Case m_objDatabaseIndex.Status
						Case BackupFilesIndex.FileIndexStatuses.BackedUp
							strImageKey = "SuccessDatabase"
						Case BackupFilesIndex.FileIndexStatuses.SkippedDueToError
							strImageKey = "ErrorDatabase"
					End Select
					' Key and text are both server\database, so two rows for the same database on
					' the same server show as two nodes with equal text.
					Dim nodDatabase As TreeNode = nodDatabases.Nodes.Add(m_objDatabaseIndex.ServerName & "\" & m_objDatabaseIndex.Database, m_objDatabaseIndex.ServerName & "\" & m_objDatabaseIndex.Database, strImageKey, strImageKey)
					nodDatabase.ToolTipText = GetValueOrBlank(Function() m_objDatabaseIndex.Message)
				Next
				' These roots count their direct children, since they have no sub-groups and no
				' Tag-based counting.
				nodDatabases.Text &= " (" & nodDatabases.Nodes.Count & ")"
			End If

			If m_objExchangeIndex IsNot Nothing AndAlso m_objExchangeIndex.Count > 0 Then
				Dim nodExchange As TreeNode = AddGroupNode(tvwDetails.Nodes, "Exchange", "ExchangeServer")
				For intRow As Integer = 0 To m_objExchangeIndex.Count - 1
					m_objExchangeIndex.CurrentRowPosition = intRow
					Dim strImageKey As String = "StorageGroup"
					If m_objExchangeIndex.Status = BackupExchangeIndex.ExchangeIndexStatuses.Success Then strImageKey = "SuccessExchange"
					' The key is the storage group alone, while the text also names the server.
					Dim nodGroup As TreeNode = nodExchange.Nodes.Add(m_objExchangeIndex.StorageGroup, m_objExchangeIndex.ServerName & "\" & m_objExchangeIndex.StorageGroup, strImageKey, strImageKey)
					nodGroup.ToolTipText = GetValueOrBlank(Function() m_objExchangeIndex.Message)
				Next
				nodExchange.Text &= " (" & nodExchange.Nodes.Count & ")"
			End If

			' Only the roots are expanded. Each Expand raises BeforeExpand and starts an icon
			' thread for that root's children, which are groups or database and Exchange nodes
			' with no Unknown image, so nothing changes.
			For Each nodRoot As TreeNode In tvwDetails.Nodes
				nodRoot.Expand()
			Next
		Finally
			tvwDetails.EndUpdate()
		End Try

	End Sub

	''' <summary>
	''' Group nodes carry their plain caption in Tag, and file nodes have no Tag. UpdateGroupCounts
	''' relies on this to tell groups from files and to rebuild a caption without the earlier count.
	''' </summary>
	Private Function AddGroupNode(ByVal colNodes As TreeNodeCollection, ByVal strCaption As String, ByVal strImageKey As String) As TreeNode
		Dim nod As TreeNode = colNodes.Add(strCaption, strCaption, strImageKey, strImageKey)
		nod.Tag = strCaption
		Return nod
	End Function

	''' <summary>
	''' Returns the group (and, for skipped files, the sub-group under "Skipped") a file row
	''' belongs to, from its status and, where the engine gave one, its message.
	''' </summary>
	Friend Function GetGroupCaptionForFile(ByVal enmStatus As BackupFilesIndex.FileIndexStatuses, ByVal strMessage As String) As String
		' For example, SkippedWithPurpose with "Excluded by rule" gives Explicitly Excluded.
		' SkippedDueToError with "Source file could not be found" gives File Not Found, and with
		' any other message Other Errors.
		Select Case enmStatus
			Case BackupFilesIndex.FileIndexStatuses.BackedUp
				Return m_strSUCCESS
			' Limbo rows are shown with pending ones.
			Case BackupFilesIndex.FileIndexStatuses.Pending, BackupFilesIndex.FileIndexStatuses.Limbo
				Return m_strPENDING
			Case BackupFilesIndex.FileIndexStatuses.Removed, BackupFilesIndex.FileIndexStatuses.Deleted
				Return m_strDELETED
			' NotChanged rows and SkippedWithPurpose rows carrying the not-updated message end up
			' in the same group.
			Case BackupFilesIndex.FileIndexStatuses.NotChanged
				Return m_strFILE_NOT_UPDATED
			Case BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose
				If strMessage = m_strSOURCE_FILE_EXCLUDED Then Return m_strEXPLICITLY_EXCLUDED
				If strMessage = m_strSOURCE_FILE_ALREADY_PROCESSED Then Return m_strALREADY_PROCESSED
				If strMessage = m_strSOURCE_FILE_NOT_UPDATED Then Return m_strFILE_NOT_UPDATED
				Return m_strEXCLUDED
			' Every status not listed above, SkippedDueToError among them, is sorted into error
			' groups by its message alone.
			Case Else
				If strMessage = m_strSOURCE_FILE_ACCESS_NOT_PERMITTED Then Return m_strNOT_PERMITTED
				If strMessage = m_strSOURCE_FILE_NOT_FOUND Then Return m_strFILE_NOT_FOUND
				Return m_strOTHER_ERROR
		End Select
	End Function

	Private Sub AddFileNode(ByVal nodFiles As TreeNode, ByVal strPath As String, ByVal enmStatus As BackupFilesIndex.FileIndexStatuses, ByVal strMessage As String)

		' The caption decides both where the file goes and which group image is used; the Skipped
		' parent is created on the first row that needs it.
		Dim strCaption As String = GetGroupCaptionForFile(enmStatus, strMessage)
		Dim nodParent As TreeNode = nodFiles

		' Everything that was not backed up, is not pending and was not deleted sits under
		' "Skipped", in a sub-group per reason.
		If strCaption <> m_strSUCCESS AndAlso strCaption <> m_strPENDING AndAlso strCaption <> m_strDELETED Then
			nodParent = FindOrAddGroup(nodFiles, m_strSKIPPED, "SkippedFiles")
		End If

		' The group image is used only when FindOrAddGroup creates the group; later rows reuse the
		' group with the image it was created with.
		Dim strGroupImage As String
		If strCaption = m_strSUCCESS Then
			strGroupImage = "SuccessFiles"
		ElseIf strCaption = m_strPENDING Then
			strGroupImage = "PendingFiles"
		ElseIf enmStatus = BackupFilesIndex.FileIndexStatuses.SkippedDueToError Then
			strGroupImage = "FileGroupError"
		ElseIf strCaption = m_strDELETED Then
			strGroupImage = "FileGroupWarning"
		Else
			strGroupImage = "FileGroupNote"
		End If
		nodParent = FindOrAddGroup(nodParent, strCaption, strGroupImage)

		Dim strImageKey As String = "Unknown"
		' System State is a named entry, not a file path, so it gets a fixed image by outcome
		' instead of a shell icon. Other files start as Unknown for the icon thread to replace.
		If strPath = "System State" Then
			If enmStatus = BackupFilesIndex.FileIndexStatuses.BackedUp Then
				strImageKey = "SystemStateSuccess"
			Else
				strImageKey = "SystemStateError"
			End If
		End If

		' The node's Name holds the full path, which ApplyIconToNode reads to look up the icon.
		' File nodes get no Tag, which marks them as files for UpdateGroupCounts.
		Dim nodFile As TreeNode = nodParent.Nodes.Add(strPath, strPath, strImageKey, strImageKey)
		' The tooltip shows the row's message, or nothing when the message was blank.
		nodFile.ToolTipText = strMessage

	End Sub

	''' <summary>
	''' Groups are found by Tag, not Text, because UpdateGroupCounts later adds the count to Text.
	''' The parents searched hold only groups, so the loop runs over a few nodes, not over files.
	''' </summary>
	Private Function FindOrAddGroup(ByVal nodParent As TreeNode, ByVal strCaption As String, ByVal strImageKey As String) As TreeNode
		For Each nod As TreeNode In nodParent.Nodes
			If CStr(nod.Tag) = strCaption Then Return nod
		Next
		Return AddGroupNode(nodParent.Nodes, strCaption, strImageKey)
	End Function

	''' <summary>
	''' Appends the number of files below each group to its caption.
	''' </summary>
	Private Function UpdateGroupCounts(ByVal nodGroup As TreeNode) As Integer
		' For example, a Skipped group holding File Not Found with 2 files and Other Errors with 1
		' becomes "Skipped (3)", its sub-groups read "(2)" and "(1)", and All Files adds those 3
		' to its own total.
		Dim intCount As Integer = 0
		For Each nod As TreeNode In nodGroup.Nodes
			If nod.Tag Is Nothing Then
				intCount += 1
			Else
				intCount += UpdateGroupCounts(nod)
			End If
		Next
		' The caption is rebuilt from Tag, so running the count again replaces the number instead
		' of appending a second one.
		nodGroup.Text = CStr(nodGroup.Tag) & " (" & intCount & ")"
		Return intCount
	End Function

	''' <summary>
	''' Icons are kept per extension (per path for a file without one), so each kind of file is
	''' looked up once. A file with no icon gets the "Unknown" image.
	''' </summary>
	Private Function GetIconIndexForFile(ByVal strFilePath As String) As Integer

		' For example, C:\a\Report.PDF gives the key "File:.pdf", while a path with no extension
		' such as C:\a\README is keyed by its full path.
		Dim strKey As String = Path.GetExtension(strFilePath).ToLower
		If strKey = "" Then strKey = strFilePath
		strKey = "File:" & strKey

		' A key already in the list returns at once, so files of the same kind after the first
		' need no shell lookup.
		If imlImages.Images.ContainsKey(strKey) Then Return imlImages.Images.IndexOfKey(strKey)

		Dim icoFile As Drawing.Icon = SystemFileIcon.GetSmallIconForFile(strFilePath)
		' With no icon, the shared Unknown image is used and nothing is cached, so the lookup is
		' tried again for the next such file.
		If icoFile Is Nothing Then Return imlImages.Images.IndexOfKey("Unknown")

		' Adding the icon under its key caches it for every later file with the same extension.
		imlImages.Images.Add(strKey, icoFile)
		Return imlImages.Images.IndexOfKey(strKey)

	End Function
#End Region


#Region "Text File"
	''' <summary>
	''' Writes the loaded run to a text file through the overload for its kind: a transfer lists
	''' its file records, a backup its indexes. A receive operation has no report, so Save stays
	''' disabled for it.
	''' </summary>
	Friend Sub SaveToTextFile(ByVal strPath As String, ByVal blnOpenAfterCreate As Boolean)

		' A transfer is recognised by its file records. A backup whose indexes all failed to open
		' still gets a report with the header alone.
		If m_objBackupRecord IsNot Nothing AndAlso m_objTransferFileRecords IsNot Nothing Then
			WriteIndexesToTextFile(m_objBackupRecord, m_objTransferFileRecords, strPath, blnOpenAfterCreate)
		ElseIf m_objBackupRecord IsNot Nothing Then
			WriteIndexesToTextFile(m_objBackupRecord, m_objFileIndex, m_objDatabaseIndex, m_objExchangeIndex, strPath, blnOpenAfterCreate)
		Else
			' Reached when a receive, a restore or nothing is loaded.
			Throw New InvalidOperationException("Nothing is loaded to save.")
		End If

	End Sub

#End Region


#Region "Methods"
#Region "Private"
	''' <summary>
	''' The toolbar buttons reuse the button handlers, which handle their own errors; this outer Try
	''' catches only what they let through.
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

	''' <summary>
	''' Builds the whole report in one string and writes it in one go. The progress total is one
	''' header step plus one per row in each index present. For example, 10 files and 2 databases
	''' give 13: the header brings progress to 1 and each row adds 1, so the last row reports 13 of
	''' 13.
	''' </summary>
	Private Sub WriteIndexesToTextFile(ByVal objBackupRecord As BackupRecords, ByVal objFilesIndex As BackupFilesIndex, ByVal objDatabasesIndex As BackupDatabasesIndex, ByVal objExchageIndexes As BackupExchangeIndex, ByVal strTextFilePath As String, ByVal blnOpenAfterCreate As Boolean)
		'Set to one for the header row
		Const intUIMessageCount As Integer = 1
		Dim intProgress As Integer = 0
		Dim intTotal As Integer = intUIMessageCount
		Dim lngCount As Integer, lngCount2 As Integer
		Dim lngCount3 As Integer

		If objFilesIndex IsNot Nothing Then intTotal += objFilesIndex.Count
		If objDatabasesIndex IsNot Nothing Then intTotal += objDatabasesIndex.Count
		If objExchageIndexes IsNot Nothing Then intTotal += objExchageIndexes.Count

		' Start is raised before the Try, so the progress form is open before any row is read, and
		' Complete in Finally closes it however the write ends.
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
				If objBackupRecord.ParentJobID <> 0 Then
					strContent &= "Parent Job ID: " & objBackupRecord.ParentJobID & vbNewLine
				End If
				' Every output type other than SameAsOriginal is reported as Zip with its
				' compression and encryption.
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
				strContent &= "Total Files: " & objBackupRecord.TotalFiles.ToString("###,###,##0") & vbNewLine
				strContent &= "Total File Size: " & Formatter.GetSizeFromByteCount(objBackupRecord.TotalBytes) & vbNewLine
				strContent &= "File Processed: " & objBackupRecord.FilesProcessed & vbNewLine
				strContent &= "File Skipped: " & objBackupRecord.FilesSkipped & vbNewLine
				strContent &= "File Errors: " & objBackupRecord.Errors & vbNewLine
				strContent &= "Message: " & objBackupRecord.Message & vbNewLine
				strContent &= "-----------------------------------------------------------------------" & vbNewLine & vbNewLine

				intProgress += intUIMessageCount
			End If

			' Raised even without a record, so the bar shows the header step before the rows
			' begin.
			RaiseEvent TextFileCreationProgress(intProgress, intTotal)

			If Not objFilesIndex Is Nothing Then
				For lngCount = 0 To objFilesIndex.Count - 1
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
					' Message is read on its own inside Try, so a row without one still gets all
					' its other lines; when the read throws, the Message line is left out.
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

			' Raised after all rows are built and before the file is opened; its handler fills the
			' bar and changes the label.
			RaiseEvent TextFileWritingToFile()
			' Deleting first removes any earlier file at the path before File.CreateText makes a
			' new one.
			If File.Exists(strTextFilePath) Then File.Delete(strTextFilePath)
			objStreamWriter = File.CreateText(strTextFilePath)
			Try
				objStreamWriter.Write(strContent)
			Finally
				' Close in Finally releases the file even when Write throws.
				objStreamWriter.Close()
			End Try

			If File.Exists(strTextFilePath) Then
				If blnOpenAfterCreate Then
					' Notepad opens only when the caller asked for it and the file exists;
					' tsbSaveToTextFile_Click asks only when the program is not running on Unix.
					Shell("notepad " & strTextFilePath & "", AppWinStyle.NormalFocus)
				End If
			End If
		Finally
			RaiseEvent TextFileCreationComplete()
		End Try
	End Sub

	''' <summary>
	''' Works the same way as the index overload, for a transfer: one header step plus one per file
	''' record. The header names the destination station instead of a folder, and there are no
	''' database or Exchange sections.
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
				' A transfer type other than File or BackupJob writes no Backup Type line.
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
					strContent &= "Encryption: None (Always encrypted during transfer)" & vbNewLine
				Else
					strContent &= "Output type: Zip" & vbNewLine
					strContent &= "Compression: " & objBackupRecord.Compression.ToString & vbNewLine
					strContent &= "Encryption: " & objBackupRecord.Encryption.ToString & vbNewLine
				End If
				Dim objStationIndex As New StoredStations
				' Any return other than Success writes the station ID after Unknown.
				If objStationIndex.SetByID(objBackupRecord.DestinationStationID) = BaseObj.ReturnValue.Success Then
					strContent &= "Destination Station: " & objStationIndex.Name & vbNewLine
				Else
					strContent &= "Destination Station: Unknown ID=" & objBackupRecord.DestinationStationID & vbNewLine
				End If
				strContent &= "Start Time: " & objBackupRecord.StartTime.ToString & vbNewLine
				strContent &= "End Time: " & objBackupRecord.EndTime.ToString & vbNewLine
				strContent &= "Total Files: " & objBackupRecord.TotalFiles.ToString("###,###,##0") & vbNewLine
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
					Try
						' Read on its own for the same reason as in the index overload: a row
						' whose message cannot be read still gets its other lines.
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
			Try
				objStreamWriter.Write(strContent)
			Finally
				objStreamWriter.Close()
			End Try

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

	''' <summary>
	''' Closes the progress form when either writer finishes or fails; DoEvents lets the close take
	''' effect before control returns.
	''' </summary>
	Private Sub frmJobViewer_TextFileCreationComplete() Handles Me.TextFileCreationComplete
		Try
			If Not m_objProgressForm Is Nothing Then m_objProgressForm.Close()
			Application.DoEvents()

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub frmJobViewer_TextFileCreationProgress(ByVal intCompleted As Integer, ByVal intTotal As Integer) Handles Me.TextFileCreationProgress
		Try
			' The value is capped at Maximum, because ProgressBar.Value throws when set above it.
			If intCompleted <= m_objProgressForm.pbrProgress.Maximum Then
				m_objProgressForm.pbrProgress.Value = intCompleted
			Else
				m_objProgressForm.pbrProgress.Value = m_objProgressForm.pbrProgress.Maximum
			End If
			' The writers run on the UI thread, so DoEvents is what lets the bar repaint between
			' rows.
			Application.DoEvents()

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub frmJobViewer_TextFileCreationStart(ByVal intTotal As Integer) Handles Me.TextFileCreationStart
		Try
			' A new progress form is made for each save, and the progress and writing handlers use
			' this field until Complete closes it.
			m_objProgressForm = New frmProgress("Compiling backup summary to text...")
			m_objProgressForm.pbrProgress.Value = 0
			' Maximum is at least 1 because of the header step, so Value 0 and the values reported
			' later are in range.
			m_objProgressForm.pbrProgress.Maximum = intTotal

			m_objProgressForm.Show(Me)
			Application.DoEvents()

		Catch ex As Exception
			g_objLogger.Log(ex)
			MessageBox.Show(ex.Message, ex.TargetSite.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub frmJobViewer_TextFileWritingToFile() Handles Me.TextFileWritingToFile
		Try
			' Fills the bar, since rows are done and only the write to disk remains.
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
	''' <summary>
	''' Runs on the UI thread through Invoke, using the path AddFileNode stored in the node's Name.
	''' Setting ImageIndex clears the Unknown ImageKey, so a later expansion skips this node.
	''' </summary>
	Private Sub ApplyIconToNode(ByVal nod As TreeNode)
		If Not nod Is Nothing Then
			nod.ImageIndex = GetIconIndexForFile(nod.Name)
			nod.SelectedImageIndex = nod.ImageIndex
		End If
	End Sub

	''' <summary>
	''' Runs on the thread started in tvwDetails_BeforeExpand. Each update goes through Invoke,
	''' which waits until the UI thread has applied it, so children are done one at a time, in
	''' order.
	''' </summary>
	Private Sub ApplyIconsToChildNodes(ByVal nodObject As Object)
		Dim nod As TreeNode
		Dim lngCount As Integer

		Try
			nod = CType(nodObject, TreeNode)

			For lngCount = 0 To nod.Nodes.Count - 1
				' Only children still keyed Unknown are updated; group nodes and System State
				' nodes have other keys and are skipped.
				If nod.Nodes(lngCount).ImageKey = "Unknown" Then
					If Me.InvokeRequired Then
						Dim d As New ApplyIconToNode_Delegate(AddressOf ApplyIconToNode)
						Me.Invoke(d, New Object() {nod.Nodes(lngCount)})
					Else
						ApplyIconToNode(nod.Nodes(lngCount))
					End If
				End If
			Next lngCount
		Catch ex As Exception
			' Failures are only logged; children not yet reached keep the Unknown image until
			' their parent is expanded again.
			g_objLogger.Log("Error applying icon to node - " & ex.Message, EventLogEntryType.Error)
		End Try
	End Sub
#End Region
#End Region
End Class
