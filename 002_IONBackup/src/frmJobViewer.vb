' Declares the designer half of a Windows Forms window that shows a backup job's results, merged
' by Partial with the rest of frmJobViewer. It declares the tab control and its summary,
' details-tree, awaiting and restore pages, plus a toolbar with browse, load and save-to-text-file
' buttons. Fields beside the controls hold record and index objects and caption strings that the
' class's other code shares. Four private events mark the stages of writing a text file.
#Region " Imports "

Imports System.Windows.Forms
Imports System.Data.SqlClient

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmJobViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally ensures the base form's cleanup still runs if disposing the component
        ' container throws.
        Try
            ' Disposal of the container happens only on an explicit Dispose call (disposing True),
            ' not during finalization, and is skipped when the designer created no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal releases the form's window handle and its child controls, so it must
            ' run whatever happened above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control below is declared WithEvents, so any method in the class can attach to its
    ''' events with a Handles clause; reassigning one of these fields moves those handlers to the
    ''' new control.
    ''' </summary>
    Friend WithEvents tbcViewer As System.Windows.Forms.TabControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents tabBackupSummary As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblOwningJobName As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lblOutputType As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblOwningJob As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents lblBackupSuccessRateName As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents lblBackupParentJobName As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents tabDetails As System.Windows.Forms.TabPage
    ''' <summary>
    ''' This tree is the only control on the details page; the imlImages list declared below can
    ''' supply its node icons.
    ''' </summary>
    Friend WithEvents tvwDetails As System.Windows.Forms.TreeView
    Friend WithEvents lblBackupMessageName As System.Windows.Forms.Label
    ''' <summary>
    ''' An ImageList holds images by index or key, so any index that nodes use must stay in range
    ''' when images are added or removed here.
    ''' </summary>
    Friend WithEvents imlImages As System.Windows.Forms.ImageList
    Friend WithEvents tabAwaiting As System.Windows.Forms.TabPage
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component serves the whole form, with text set per control, not per
    ''' tooltip.
    ''' </summary>
    Friend WithEvents totViewer As System.Windows.Forms.ToolTip
    Friend WithEvents tabRestore As System.Windows.Forms.TabPage
    Friend WithEvents lblRestoreMessage As System.Windows.Forms.Label
    Friend WithEvents lblRestoreFilesRestored As System.Windows.Forms.Label
    Friend WithEvents lblRestoreEndTime As System.Windows.Forms.Label
    Friend WithEvents lblRestoreStartTime As System.Windows.Forms.Label
    Friend WithEvents lblRestoreJobName As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents lblRestoredTo As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents lblRestoredFrom As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' The toolbar buttons browse, load and save-to-text-file repeat the browse and load actions of
    ''' btnBrowse and btnLoad, so a change to one path may need the same change to the other.
    ''' </summary>
    Friend WithEvents tsbBrowse As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveToTextFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    ''' <summary>
    ''' The txtBackup fields each show one value of the backup summary page.
    ''' </summary>
    Friend WithEvents txtBackupDestination As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtBackupName As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupType As System.Windows.Forms.TextBox
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupCompression As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupOutputFileType As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupEndTime As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupStartTime As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupEncryption As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupParentJob As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupTimeTaken As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupTotalFiles As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupFilesProcessed As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupFilesSkipped As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupFileErrors As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupSuccessRate As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupExpectedSize As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupActualSize As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Unlike their neighbours, the verification boxes lack the Backup prefix, so a search by that
    ''' prefix misses them.
    ''' </summary>
    Friend WithEvents txtFilesVerified As System.Windows.Forms.TextBox
    Friend WithEvents txtVerificationFailures As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupMessage As System.Windows.Forms.TextBox

#Region " Member Varibales "        

    ''' <summary>
    ''' A progress window reference kept as a field, so it can be reached across calls rather than
    ''' only inside one method.
    ''' </summary>
    Private m_objProgressForm As frmProgress
    ''' <summary>
    ''' The loaded backup record and its file, database and Exchange index objects are separate
    ''' fields, so code that loads a new job must replace all four together to keep them consistent.
    ''' </summary>
    Private m_objBackupRecord As BackupRecords
    Private m_objFileIndex As BackupFilesIndex
    Private m_objDatabaseIndex As BackupDatabasesIndex
    Private m_objExchangeIndex As BackupExchangeIndex
    ''' <summary>
    ''' File and database transfer version records are held apart from the backup record, each with
    ''' its own type.
    ''' </summary>
    Private m_objTransferFileRecords As TransferFileRecordVersions
    Private m_objTransferDatabaseRecords As TransferDatabaseRecordVersions
    ''' <summary>
    ''' Receive records and their file index form a second, matching pair of fields; keep them in
    ''' step when either is reloaded.
    ''' </summary>
    Private m_objReceiveRecord As ReceiveRecords
    Private m_objReceiveFileIndex As ReceiveFileRecordIndex

    ''' <summary>
    ''' These four events are Private, so only code inside this class can raise or handle them; each
    ''' uses its own delegate type, which fixes the arguments handlers receive.
    ''' </summary>
    Private Event TextFileCreationStart As TextFileCreationStartEventHandler
    Private Event TextFileCreationProgress As TextFileCreationProgressEventHandler
    Private Event TextFileWritingToFile As TextFileWritingToFileEventHandler
    ''' <summary>
    ''' As named, the events run start, progress, writing and complete, and handlers that show
    ''' progress should assume that order.
    ''' </summary>
    Private Event TextFileCreationComplete As TextFileCreationCompleteEventHandler

    ''' <summary>
    ''' Restore record object kept at form level beside the backup and receive data.
    ''' </summary>
    Private m_objRestoreOperation As RestoreRecords
    ''' <summary>
    ''' Holds a RemoteStation instance for the form; as a field it can be reached from any method of
    ''' the class.
    ''' </summary>
    Private m_rmsIONengine As RemoteStation

#End Region

#Region " Properties "

    ''' <summary>
    ''' Despite the region name, these are plain private fields, not properties; as Strings they
    ''' hold Nothing until assigned, so code that shows them must allow for that.
    ''' </summary>
    Private m_strALL_FILES As String
    Private m_strSUCCESS As String
    Private m_strEXCLUDED As String
    Private m_strSKIPPED As String
    Private m_strDELETED As String
    Private m_strPENDING As String
    Private m_strNOT_PERMITTED As String
    Private m_strALREADY_PROCESSED As String
    Private m_strFILE_NOT_FOUND As String
    Private m_strFILE_NOT_UPDATED As String
    Private m_strEXPLICITLY_EXCLUDED As String
    Private m_strOTHER_ERROR As String

    ''' <summary>
    ''' A second set of status strings whose names carry a SOURCE_FILE prefix; they sit beside the
    ''' shorter names above, which cover similar cases, so take care to use the right set.
    ''' </summary>
    Private m_strSOURCE_FILE_ACCESS_NOT_PERMITTED As String
    Private m_strSOURCE_FILE_ALREADY_PROCESSED As String
    Private m_strSOURCE_FILE_NOT_FOUND As String
    Private m_strSOURCE_FILE_NOT_UPDATED As String
    Private m_strSOURCE_FILE_EXCLUDED As String

#End Region

End Class
