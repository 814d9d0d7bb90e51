' Fills the wizard form's controls from a saved backup or transfer job, and supplies helpers for
' receiving files. For jobs, the two PopulateControlsFrom… entry points set the job name fields
' and then call the monitor, power, purge and schedule helpers and the tree-view loader in the
' same order. The tree-view loader ticks the nodes of included job paths, then ticks the
' simple-mode checkboxes for well-known folders. On the receive side, a per-station folder is
' reused or created under the global receive path, and its name comes from a naming convention
' with date and name tokens. Split ".part" files can be joined back into one file in numeric part
' order.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports NetComm


Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the folder for files received from a station for one operation. When
    ''' ReceiveRecords.SetBy reports Success for the station ID and operation ID, the recorded
    ''' Location is reused as stored. Otherwise a new folder is built from
    ''' GlobalSettings.ReceivePath plus the naming-convention name, and that path ends with a
    ''' separator. For example, a receive path "D:\Recv" and the convention result "Office-42" give
    ''' "D:\Recv\Office-42\".
    ''' </summary>
    Private Function GetOrCreateDirectoryForIndexes(ByVal objRM As RemoteStation, ByVal strJobName As String, ByVal intOperationID As Integer) As String

        'check to see if we've ever received files from this remote station before.
        Dim objRR As New ReceiveRecords(m_rmsIONengine)
        If objRR.SetBy(objRM.StationID, intOperationID) = BaseObj.ReturnValue.Success Then
            ' CreateDirectory does nothing when the folder exists, so this only recreates a
            ' recorded folder that is no longer on disk.
            Directory.CreateDirectory(objRR.Location)
            Return objRR.Location
        Else
            'create a new directory
            Dim objGS As New GlobalSettings(m_rmsIONengine)
            Dim strBaseDir As String = objGS.ReceivePath
            ' A blank receive path would put the folder relative to the working directory, so it
            ' is refused with an exception that the caller must handle.
            If strBaseDir.Trim = "" Then Throw New Exception("Receive path is null")
            strBaseDir = Formatter.AppendDirectorySeparatorIfNecessary(strBaseDir)

            'name the new directory based on the naming convention
            Dim objStoredStations As New StoredStations(m_rmsIONengine)
            Dim strNewDirectory As String = ""
            ' The stored station name is used when the station ID is found; an empty name there
            ' falls through to the fallback below.
            If objStoredStations.SetByID(objRM.StationID) = BaseObj.ReturnValue.Success Then
                strNewDirectory = objStoredStations.Name
            End If
            ' Fallback name built from the station's IP address, so an unknown station still gets
            ' a distinct folder.
            If strNewDirectory = "" Then strNewDirectory = "[Unknown - " & objRM.IPAddress & "]"

            Dim strDirectoryNameFromConvention As String = BuildNameFromNamingConvention(objGS, strNewDirectory, strJobName, intOperationID)

            'add the directory name
            strBaseDir &= strDirectoryNameFromConvention & System.IO.Path.DirectorySeparatorChar

            ' Creates any missing parent folders as well; strBaseDir already carries the trailing
            ' separator that is returned.
            System.IO.Directory.CreateDirectory(strBaseDir)

            'add the folder icon
            Dim strAppPath As String
            ' The icon file is expected beside the running assembly.
            strAppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location.ToString)
            strAppPath = Formatter.AppendDirectorySeparatorIfNecessary(strAppPath)
            strAppPath &= "ION_Folder.ico"

            ' Hands the new folder, the label "ION Operation" and the icon path to
            ' Formatter.ChangeFolderIcon.
            Formatter.ChangeFolderIcon(strBaseDir, "ION Operation", strAppPath)

            Return strBaseDir
        End If

    End Function
    ''' <summary>
    ''' Expands the global receive naming convention into a single folder name. Date tokens are
    ''' replaced first with the current time's values, then the job-name token, "[Station Name]" and
    ''' "[Operation ID]" are replaced. Finally path and drive separators are neutralised. For
    ''' example, "[Station Name] HH-mm" for station "Office" at 14:05 gives "Office 14-05". A
    ''' convention with "zzz" yields an offset such as "+02:00", which becomes "+02_00" after the
    ''' last step.
    ''' </summary>
    Private Function BuildNameFromNamingConvention(ByVal objGS As GlobalSettings, ByVal strStationName As String, ByVal strJobName As String, ByVal intOperationID As Integer) As String

        Dim strDirectoryNameFromConvention As String = objGS.ReceiveNamingConvention

        'handle date formats
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("MMMM", Date.Now.ToString("MMMM"))
        ' Longer tokens are replaced before shorter ones, so "MMMM" is expanded whole and is not
        ' split by the "MMM" or "MM" passes. String.Replace is case-sensitive, so "MM" (month) and
        ' "mm" (minutes) stay distinct.
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("MMM", Date.Now.ToString("MMM"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("MM", Date.Now.ToString("MM"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("dddd", Date.Now.ToString("dddd"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("ddd", Date.Now.ToString("ddd"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("dd", Date.Now.ToString("dd"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("yyyy", Date.Now.ToString("yyyy"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("yy", Date.Now.ToString("yy"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("hh", Date.Now.ToString("hh"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("HH", Date.Now.ToString("HH"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("mm", Date.Now.ToString("mm"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("ss", Date.Now.ToString("ss"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("tt", Date.Now.ToString("tt"))
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("zzz", Date.Now.ToString("zzz"))

        'handle job file
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace(m_strCONVENTION_JOBNAME, strJobName)
        ' Name tokens are replaced after the date pass, so date-like letters in the station or job
        ' name are left as they are.
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("[Station Name]", strStationName)

        'handle the operation ID
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("[Operation ID]", intOperationID.ToString)

        'sanitize the file
        strDirectoryNameFromConvention = strDirectoryNameFromConvention.Replace("\", "-").Replace("/", "-").Replace(":", "_")

        ' Only "\", "/" and ":" are replaced, so the result is one path segment with no drive
        ' part.
        Return strDirectoryNameFromConvention

    End Function
    ''' <summary>
    ''' Applies the same date-token substitution as BuildNameFromNamingConvention to any format
    ''' string. It uses the current local time and does no name-token replacement or separator
    ''' cleanup. Being Shared, it can be called without a form instance.
    ''' </summary>
    Friend Shared Function GetValueForDateFormat(ByVal strDateFormat As String) As String

        'handle date formats
        With strDateFormat
            strDateFormat = strDateFormat.Replace("MMMM", Date.Now.ToString("MMMM"))
            strDateFormat = strDateFormat.Replace("MMM", Date.Now.ToString("MMM"))
            strDateFormat = strDateFormat.Replace("MM", Date.Now.ToString("MM"))
            strDateFormat = strDateFormat.Replace("dddd", Date.Now.ToString("dddd"))
            strDateFormat = strDateFormat.Replace("ddd", Date.Now.ToString("ddd"))
            strDateFormat = strDateFormat.Replace("dd", Date.Now.ToString("dd"))
            strDateFormat = strDateFormat.Replace("yyyy", Date.Now.ToString("yyyy"))
            strDateFormat = strDateFormat.Replace("yy", Date.Now.ToString("yy"))
            strDateFormat = strDateFormat.Replace("hh", Date.Now.ToString("hh"))
            strDateFormat = strDateFormat.Replace("HH", Date.Now.ToString("HH"))
            strDateFormat = strDateFormat.Replace("mm", Date.Now.ToString("mm"))
            strDateFormat = strDateFormat.Replace("ss", Date.Now.ToString("ss"))
            strDateFormat = strDateFormat.Replace("tt", Date.Now.ToString("tt"))
            strDateFormat = strDateFormat.Replace("zzz", Date.Now.ToString("zzz"))
        End With

        Return strDateFormat

    End Function
    ''' <summary>
    ''' Rebuilds strFileName in strSourceFolder from its "name.part#" pieces. The pieces are sorted
    ''' by their numeric suffix and their bytes are appended in that order. The target is created or
    ''' truncated first, so with no parts an empty file is left behind. Each part is read whole into
    ''' memory, so its length must fit in an Integer.
    ''' </summary>
    Private Sub MergePartsOfFile(ByVal strSourceFolder As String, ByVal strFileName As String)

        Dim dirSource As New DirectoryInfo(strSourceFolder)

        'the merged file will be named the same as the original file.
        'individual files will end with ".part#", where "#" begins at 0 and increments.

        'get array of files
        Dim afiParts() As FileInfo = dirSource.GetFiles("*" & strFileName & ".part*")
        ' A plain name sort would put "part10" before "part2"; ComparePartNumbers orders by the
        ' parsed number instead.
        Array.Sort(Of FileInfo)(afiParts, AddressOf ComparePartNumbers)

        'open target file
        Dim fsWriter As FileStream
        ' DirectoryInfo.FullName ends with a separator only for a root such as "C:\", so a
        ' separator is added only when one is missing.
        If dirSource.FullName.EndsWith(Path.DirectorySeparatorChar) = False Then
            fsWriter = New FileStream(dirSource.FullName & Path.DirectorySeparatorChar & strFileName, FileMode.Create)
        Else : fsWriter = New FileStream(dirSource.FullName & strFileName, FileMode.Create, FileAccess.Write)
        End If

        ' The nested Try/Finally blocks close each part and the target even when a read or write
        ' throws.
        Try
            For intCounter As Integer = 0 To afiParts.Length - 1

                'open the chuck of the file
                Dim fsIn As New FileStream(afiParts(intCounter).FullName, FileMode.Open, FileAccess.Read)

                Try
                    'read the file
                    Dim abBuffer(CInt(fsIn.Length - 1)) As Byte
                    fsIn.Read(abBuffer, 0, CInt(fsIn.Length))

                    'write the file
                    fsWriter.Write(abBuffer, 0, CInt(fsIn.Length))
                Finally
                    'close the input file
                    fsIn.Close()
                End Try

            Next intCounter
        Finally
            'close the output file
            fsWriter.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Comparison delegate for Array.Sort that orders parts by the number after ".part", ascending.
    ''' </summary>
    Private Shared Function ComparePartNumbers(ByVal fiA As FileInfo, ByVal fiB As FileInfo) As Integer

        Return GetPartNumber(fiA.Name).CompareTo(GetPartNumber(fiB.Name))

    End Function
    ''' <summary>
    ''' Parses the number after the last ".part" in a name, case-insensitively. For
    ''' "data.bin.part12", the text after the five-character marker is "12", which gives 12. A name
    ''' without the marker, or with a non-numeric suffix, gives 0, so such files sort with part 0.
    ''' </summary>
    Private Shared Function GetPartNumber(ByVal strName As String) As Integer

        Dim intNumber As Integer = 0
        Dim intIndex As Integer = strName.LastIndexOf(".part", StringComparison.OrdinalIgnoreCase)
        If intIndex >= 0 Then Integer.TryParse(strName.Substring(intIndex + 5), intNumber)
        Return intNumber

    End Function
    ''' <summary>
    ''' Sets the run-now buttons from one start flag. Stop is enabled exactly when Start is
    ''' disabled. Pause is enabled only when pausing is allowed and Start is disabled. Summary is
    ''' enabled only when Start is enabled and summaries are allowed. For example, (False, True,
    ''' False, True) leaves Start off, Pause on, Stop on, Close off and Summary off.
    ''' </summary>
    Private Sub ToggleRunNowButtons(ByVal blnStartEnabled As Boolean, ByVal blnAllowPause As Boolean, ByVal blnAllowClose As Boolean, ByVal blnAllowViewSummary As Boolean)

        upbRunNowStart.Enabled = blnStartEnabled

        If blnAllowPause = True Then
            upbRunNowPause.Enabled = Not upbRunNowStart.Enabled
        Else : upbRunNowPause.Enabled = False
        End If

        upbRunNowStop.Enabled = Not upbRunNowStart.Enabled

        upbRunNowClose.Enabled = blnAllowClose

        upbRunNowSummary.Enabled = upbRunNowStart.Enabled AndAlso blnAllowViewSummary

    End Sub
    ''' <summary>
    ''' Lists a job's commands in lvw, one row each, by moving the JobCommands cursor through
    ''' CurrentRowPosition. Each item is keyed "I:" plus the command ID and uses image index 0. Its
    ''' subitems are the arguments, working path and timeout, with -1 shown as "Infinite". A Nothing
    ''' collection leaves the list cleared.
    ''' </summary>
    Friend Shared Sub PopulateCommandsListView(ByVal objCommands As JobCommands, ByVal lvw As ListView)

        lvw.Items.Clear()
        lvw.BeginUpdate()

        If objCommands Is Nothing = False Then
            For intCounter As Integer = 0 To objCommands.Count - 1
                objCommands.CurrentRowPosition = intCounter
                Dim lsiTemp As ListViewItem = lvw.Items.Add("I:" & objCommands.ID.ToString, objCommands.Command, 0)
                lsiTemp.SubItems.Add(objCommands.Arguments)
                lsiTemp.SubItems.Add(objCommands.WorkingPath)
                If objCommands.Timeout = -1 Then
                    lsiTemp.SubItems.Add("Infinite")
                Else : lsiTemp.SubItems.Add(objCommands.Timeout.ToString)
                End If

                ' Groups are looked up by key, so lvw must already define groups keyed "lvgPre"
                ' and "lvgPost"; every type other than Pre goes to the post group.
                If objCommands.Type = JobCommands.JobCommandTypes.Pre Then
                    lsiTemp.Group = lvw.Groups("lvgPre")
                Else : lsiTemp.Group = lvw.Groups("lvgPost")
                End If
            Next intCounter
        End If

        lvw.EndUpdate()

    End Sub
    ''' <summary>
    ''' Lists exclude rules as "File path &lt;rule&gt;" with the rule value as a subitem, keyed "I:"
    ''' plus the rule ID. Contains, StartsWith, EndsWith and DoesntContain have their own wording,
    ''' and any other rule value is shown as "is". A Nothing collection leaves the list cleared.
    ''' </summary>
    Friend Shared Sub PopulateExcludeRulesListView(ByVal objExRules As JobExcludeRules, ByVal lvw As ListView)

        lvw.Items.Clear()
        lvw.BeginUpdate()

        If objExRules Is Nothing = False Then
            For intCounter As Integer = 0 To objExRules.Count - 1
                objExRules.CurrentRowPosition = intCounter
                Dim strRule As String
                If objExRules.Rule = JobExcludeRules.JobFilterRules.Contains Then
                    strRule = "contains"
                ElseIf objExRules.Rule = JobExcludeRules.JobFilterRules.StartsWith Then
                    strRule = "starts with"
                ElseIf objExRules.Rule = JobExcludeRules.JobFilterRules.EndsWith Then
                    strRule = "ends with"
                ElseIf objExRules.Rule = JobExcludeRules.JobFilterRules.DoesntContain Then
                    strRule = "doesn't contain"
                Else : strRule = "is"
                End If
                Dim lviTemp As ListViewItem = lvw.Items.Add("I:" & objExRules.ID, "File path " & strRule, 0)
                lviTemp.SubItems.Add(objExRules.Value)
            Next intCounter
        End If

        lvw.EndUpdate()

    End Sub

    ''' <summary>
    ''' Unchecks the whole tree, then toggles the node of each Included job path. A node is toggled
    ''' only when it has no parent or its parent's NodeInfo state is not Checked, so children under
    ''' an already checked parent are not toggled again. Paths with no node set a flag, and one
    ''' warning is shown after the tree is collapsed. The progress form is always created, but it is
    ''' only shown when blnShowProgress is True.
    ''' </summary>
    Private Sub PopulateTreeViewFromJob(ByVal utv As UniverseTreeView, ByVal objJob As Job, ByVal objJobFiles As JobFiles, ByVal blnShowProgress As Boolean)
        Dim blnMissingFile As Boolean = False
        utv.UncheckAllNodes()
        Dim frmP As New frmProgress("Loading settings.  This may take a few moments...")
        Try
            utv.BeginUpdate()
            If (objJobFiles Is Nothing) = False Then
                frmP.pbrProgress.Maximum = objJobFiles.Count
                If blnShowProgress = True Then
                    frmP.Show(Me)
                    DoEventsAndChill(300)
                End If
                For intCounter As Integer = 0 To objJobFiles.Count - 1
                    objJobFiles.CurrentRowPosition = intCounter
                    ' Application.DoEvents keeps the progress bar and the form responsive during a
                    ' long job-file list.
                    frmP.pbrProgress.Value = intCounter + 1
                    Application.DoEvents()
                    If objJobFiles.Status = JobFiles.JobFileStatus.Included Then
                        Dim tnParent As TreeNode = utv.FindNodeByPath(objJobFiles.Path)
                        If (tnParent Is Nothing) = False Then
                            ' The parent's Tag must hold a UniverseTreeView.NodeInfo, or the CType
                            ' cast throws.
                            If (tnParent.Parent Is Nothing = False AndAlso CType(tnParent.Parent.Tag, UniverseTreeView.NodeInfo).enmCheckState <> UniverseTreeView.CheckBoxStates.Checked) OrElse tnParent.Parent Is Nothing = True Then
                                If objJobFiles.Status = JobFiles.JobFileStatus.Included Then
                                    utv.ToggleTreeNodeState(tnParent)
                                    ' "system state" has no desktop shortcut node, so only real
                                    ' paths also toggle the matching shortcut node that
                                    ' FindShortcutNodeByPath returns.
                                    If objJobFiles.Path.ToLower <> "system state" Then
                                        'look for a node on the desktop with a path of Shortcut-[RealPath]
                                        'for example, if we're toggling SystemRoot\Desktop\Show Desktop,
                                        'we should find the SystemRoot\Desktop node
                                        'and toggle it's node state on the desktop as well
                                        Dim tnShortcutParent As TreeNode = utv.FindShortcutNodeByPath(objJobFiles.Path)
                                        If (tnShortcutParent Is Nothing) = False Then
                                            utv.ToggleTreeNodeState(tnShortcutParent)
                                        End If
                                    End If
                                    Application.DoEvents()
                                End If
                            End If
                        Else
                            blnMissingFile = True
                        End If
                    End If
                Next intCounter
            End If
        Finally
            ' EndUpdate runs in Finally so the tree redraws even if loading throws; the pauses
            ' around Close give the progress form time to paint and go away.
            utv.EndUpdate()
            If (frmP Is Nothing) = False Then
                DoEventsAndChill(300)
                frmP.Close()
                DoEventsAndChill(300)
                frmP = Nothing
            End If
        End Try
        utv.CollapseAll()
        If blnMissingFile = True Then MessageBox.Show("Some job files could not be found.  They will be removed from the selected files.  Please examine the Event Viewer to determine which files were not found.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub
    ''' <summary>
    ''' Toggles the "Shortcut-" node for a path only when it is one of the listed special folders,
    ''' compared case-insensitively. Any other path, or a missing shortcut node, changes nothing.
    ''' For example, the user's Favorites folder path leads to a lookup of "Shortcut-" followed by
    ''' that path.
    ''' </summary>
    Private Sub AdjustShortcutStateByPath(ByVal utv As UniverseTreeView, ByVal strRealPath As String)

        Dim tnShortcutParent As TreeNode = Nothing
        Dim strRealPathLowerCase As String = strRealPath.ToLower
        If strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonProgramFiles).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Cookies).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Favorites).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.History).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.InternetCache).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Programs).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        ElseIf strRealPathLowerCase = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Templates).ToLower Then
            tnShortcutParent = utv.FindNodeByPath("Shortcut-" & strRealPath)

        End If

        If (tnShortcutParent Is Nothing) = False Then utv.ToggleTreeNodeState(tnShortcutParent)

    End Sub
    ''' <summary>
    ''' Loads utvWhat through the tree overload, always passing True for the progress form, then
    ''' ticks the simple-mode checkboxes whose folder exactly matches a job path. Checkboxes are
    ''' only set to True here, never cleared. Select Case stops at the first matching folder.
    ''' </summary>
    Private Sub PopulateTreeViewFromJob(ByVal objJob As Job, ByVal objJobFiles As JobFiles, ByVal blnShowProgress As Boolean)

        PopulateTreeViewFromJob(utvWhat, objJob, objJobFiles, True)

        Dim strMyMusicPath As String
        Dim ex As Exception
        Try
            ' If a special-folder lookup throws, the placeholder "NOPE" is used instead; job paths
            ' are lowercased before the compare, so they can never equal this upper-case value.
            strMyMusicPath = My.Computer.FileSystem.SpecialDirectories.MyMusic.ToLower
        Catch ex
            strMyMusicPath = "NOPE"
        End Try
        Dim strMyPicsPath As String
        Dim exPic As Exception
        Try
            strMyPicsPath = My.Computer.FileSystem.SpecialDirectories.MyPictures.ToLower
        Catch exPic
            strMyPicsPath = "NOPE"
        End Try
        For intCounter As Integer = 0 To objJobFiles.Count - 1
            objJobFiles.CurrentRowPosition = intCounter
            Select Case objJobFiles.Path.ToLower
                Case My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToLower
                    chkSimpleWhatMyDocs.Checked = True

                Case strMyMusicPath
                    chkSimpleWhatMyMusic.Checked = True

                Case strMyPicsPath
                    chkSimpleWhatMyPics.Checked = True

                Case System.Environment.GetFolderPath(System.Environment.SpecialFolder.Cookies).ToLower
                    chkSimpleWhatIECookies.Checked = True

                Case System.Environment.GetFolderPath(System.Environment.SpecialFolder.Favorites).ToLower
                    chkSimpleWhatIEFavorites.Checked = True

                Case System.Environment.GetFolderPath(System.Environment.SpecialFolder.History).ToLower
                    chkSimpleWhatIEHistory.Checked = True

                Case System.Environment.GetFolderPath(System.Environment.SpecialFolder.InternetCache).ToLower
                    chkSimpleWhatIECache.Checked = True

                Case "system state"
                    chkSimpleWhatSystemState.Checked = True

                Case System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop).ToLower
                    chkSimpleWhatMyDesktop.Checked = True

            End Select

        Next intCounter

    End Sub
    ''' <summary>
    ''' Shows the naming-convention controls, which transfer jobs hide, and fills the name,
    ''' destination and convention. It then runs the shared section helpers and the tree loader. The
    ''' Finally block restores the default cursor even when a helper throws, and the exception still
    ''' reaches the caller.
    ''' </summary>
    Private Sub PopulateControlsFromBackupJob(ByVal objJob As BackupJob)

        Try
            cboJobNamingConvention.Visible = True
            chkJobNameAppendDate.Visible = True

            With objJob
                txtJobName.Text = .Name
                txtJobDestination.Text = .Destination

                ' An empty convention means no date is appended; any other value ticks the
                ' checkbox and fills the combo from the job name and convention.
                If .NamingConvention = "" Then
                    chkJobNameAppendDate.Checked = False
                    cboJobNamingConvention.ResetText()
                Else
                    chkJobNameAppendDate.Checked = True
                    PopulateDecipheredNamingConventionsInCombobox(.Name, cboJobNamingConvention, .NamingConvention)
                End If

                PopulateMonitorControls(objJob)
                PopulatePowerOptionControls(objJob)
                PopulatePurgeRuleControls(objJob)
                PopulateScheduleControls(objJob)
                PopulateTreeViewFromJob(objJob, objJob.Files, True)

            End With

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Shows "ON" only when both the global Monitored setting and the job's Monitored flag are set;
    ''' otherwise it shows "OFF".
    ''' </summary>
    Private Sub PopulateMonitorControls(ByVal objJob As Job)

        If m_objGlobalSettings.Monitored = True Then
            'to monitor the job, global setting and the job setting have to both be on
            If objJob.Monitored = Job.MonitorFlags.Monitored Then
                lblSimpleConfirmMonitoringState.Text = "ON"
            Else : lblSimpleConfirmMonitoringState.Text = "OFF"
            End If
        Else
            'job is not being monitored if global setting is off
            lblSimpleConfirmMonitoringState.Text = "OFF"
        End If

    End Sub
    ''' <summary>
    ''' Selects the power radio button for the job's option; Suspend maps to the Sleep button, and
    ''' any value not listed selects "Nothing".
    ''' </summary>
    Private Sub PopulatePowerOptionControls(ByVal objJob As Job)

        Select Case objJob.PowerOption
            Case Job.PowerOptions.Hibernate
                optSimplePowerHibernate.Checked = True
            Case Job.PowerOptions.Lock
                optSimplePowerLock.Checked = True
            Case Job.PowerOptions.Logoff
                optSimplePowerLogoff.Checked = True
            Case Job.PowerOptions.Shutdown
                optSimplePowerShutdown.Checked = True
            Case Job.PowerOptions.Suspend
                optSimplePowerSleep.Checked = True
            Case Else
                optSimplePowerNothing.Checked = True
        End Select

    End Sub
    ''' <summary>
    ''' Selects the purge radio button and loads PurgeValue into the matching NumericUpDown. A value
    ''' outside that control's Minimum and Maximum makes the Value setter throw an
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub PopulatePurgeRuleControls(ByVal objJob As Job)

        Select Case objJob.PurgeRule
            Case Job.PurgeRules.ByCount
                optSimplePurgeCount.Checked = True
                nudSimplePurgeCount.Value = objJob.PurgeValue
            Case Job.PurgeRules.ByDate
                optSimplePurgeDays.Checked = True
                nudSimplePurgeDays.Value = objJob.PurgeValue
            Case Else
                optSimplePurgeDont.Checked = True
        End Select

    End Sub
    ''' <summary>
    ''' Maps a scheduled job onto the schedule options, and dtpScheduleTime gets ScheduleTime for
    ''' every scheduled type. For Daily jobs, Monday to Friday alone selects "every weekday", all
    ''' seven days select "every day", and any other day set selects Weekly with the first set day
    ''' from Monday on. For example, Tuesday and Thursday give Weekly with "Tuesday", and Monday
    ''' through Saturday give Weekly with "Monday". With no day set, no option is chosen.
    ''' </summary>
    Private Sub PopulateScheduleControls(ByVal objJob As Job)

        With objJob
            If .Scheduled = True Then
                Select Case .ScheduleType
                    Case Job.ScheduleTypes.Daily
                        If .Monday = True And .Tuesday = True And .Wednesday = True And .Thursday = True And .Friday = True _
                        And .Saturday = False And .Sunday = False Then
                            optScheduleEveryWeekday.Checked = True
                        ElseIf .Monday = True And .Tuesday = True And .Wednesday = True And _
                        .Thursday = True And .Friday = True And .Saturday = True And .Sunday = True Then
                            optScheduleEveryDay.Checked = True
                        ElseIf .Monday = True Or .Tuesday = True Or .Wednesday = True Or _
                        .Thursday = True Or .Friday = True Or .Saturday = True Or .Sunday = True Then
                            optScheduleWeekly.Checked = True
                            If .Monday = True Then
                                cboScheduleWeekDay.Text = "Monday"
                            ElseIf .Tuesday = True Then
                                cboScheduleWeekDay.Text = "Tuesday"
                            ElseIf .Wednesday = True Then
                                cboScheduleWeekDay.Text = "Wednesday"
                            ElseIf .Thursday = True Then
                                cboScheduleWeekDay.Text = "Thursday"
                            ElseIf .Friday = True Then
                                cboScheduleWeekDay.Text = "Friday"
                            ElseIf .Saturday = True Then
                                cboScheduleWeekDay.Text = "Saturday"
                            ElseIf .Sunday = True Then
                                cboScheduleWeekDay.Text = "Sunday"
                            End If
                        End If

                    Case Job.ScheduleTypes.Monthly
                        optScheduleMonthly.Checked = True
                        ' Interval 31 is shown as "Last day of the month"; other intervals get an
                        ' ordinal suffix from GetNumberSuffix, so 2 becomes "2" plus that suffix.
                        If .ScheduleInterval = 31 Then
                            cboScheduleMonthDay.Text = "Last day of the month"
                        Else
                            Dim strNumberSuffix As String = GetNumberSuffix(Convert.ToInt32(.ScheduleInterval))
                            cboScheduleMonthDay.Text = .ScheduleInterval.ToString & strNumberSuffix
                        End If

                    Case Job.ScheduleTypes.Hourly
                        optScheduleHourly.Checked = True
                        nudScheduleHours.Value = .ScheduleInterval

                End Select

                dtpScheduleTime.Value = .ScheduleTime

            Else : optScheduleNone.Checked = True
            End If

        End With

    End Sub
    ''' <summary>
    ''' Reads only the program at the collection's current row and acts only when it is Outlook. It
    ''' sets the close and restart options, then rebuilds the file checks from the included
    ''' ProgramFiles paths. Finally it picks "All" or "Choose" depending on whether every list item
    ''' ended up checked.
    ''' </summary>
    Private Sub PopulateProgramControls(ByVal objJob As Job)

        'since backup jobs only use Outlook at this point, only include code for Outlook
        'if other programs are included in backup jobs in the future, more code should be added to this sub
        'that functions in exactly the same way as the Outlook code does

        'get program files from Outlook BJP
        If objJob.Programs.Count > 0 Then

            If objJob.Programs.Program = JobPrograms.Programs.Outlook Then
                chkSimpleOutlookBackup.Checked = True
                optSimpleOutlookAll.Checked = False
                ' Setting Checked to False and then True raises CheckedChanged even when the
                ' button was already checked.
                optSimpleOutlookAll.Checked = True

                chkSimpleOutlookAttemptClose.Checked = objJob.Programs.AttemptClose
                chkSimpleOutlookAttemptRestart.Checked = objJob.Programs.AttemptRestart

                Dim pfiFiles As ProgramFiles = objJob.Programs.Files

                'uncheck all
                For Each lviItem As ListViewItem In lvwSimpleOutlookFiles.Items
                    lviItem.Checked = False
                Next lviItem

                If (pfiFiles Is Nothing) = False Then
                    For intCounter As Integer = 0 To pfiFiles.Count - 1
                        pfiFiles.CurrentRowPosition = intCounter
                        If pfiFiles.Status = ProgramFiles.ProgramFileStatuses.Included Then
                            ' ListView.Items.Find matches on the item key, so the Outlook list
                            ' items must be keyed by their file path; paths without an item are
                            ' ignored.
                            Dim lsiExisting() As ListViewItem = lvwSimpleOutlookFiles.Items.Find(pfiFiles.Path, False)
                            If lsiExisting.Length > 0 Then lsiExisting(0).Checked = True
                        End If
                    Next intCounter
                End If

                ' An empty list also counts as all checked (zero equals zero), which selects
                ' "All".
                If lvwSimpleOutlookFiles.CheckedItems.Count = lvwSimpleOutlookFiles.Items.Count Then
                    optSimpleOutlookAll.Checked = True
                Else : optSimpleOutlookChoose.Checked = True
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Hides the backup-only naming controls, reloads the station and data-center lists, and
    ''' selects the destination station. It then runs the same section helpers as backup jobs. The
    ''' Finally block restores the default cursor even if a step throws.
    ''' </summary>
    Private Sub PopulateControlsFromTransferJob(ByVal objJob As TransferJob)

        Try
            cboJobNamingConvention.Visible = False
            chkJobNameAppendDate.Visible = False

            With objJob
                txtJobName.Text = .Name
                Me.UpdateListViewWithMyStations(lvwTransferMyStations, False)
                UpdateListViewWithDataCenters(lvwTransfersDataCenters, True)
                ' The destination ID is kept as a string in the list view's Tag, and each station
                ' item's Tag must be non-Nothing for the match below.
                lvwTransferMyStations.Tag = .DestinationStationID.ToString

                For Each lviStation As ListViewItem In lvwTransferMyStations.Items
                    If lviStation.Tag.ToString = .DestinationStationID.ToString Then
                        lviStation.Selected = True
                        Exit For
                    End If
                Next lviStation
                ' Focusing the list and calling DoEvents lets pending selection messages be
                ' processed before the remaining controls are filled.
                lvwTransferMyStations.Select()
                System.Windows.Forms.Application.DoEvents()

                ' Only the three listed connect types set the combo text; any other value leaves
                ' it unchanged.
                Select Case .OffSiteConnectType
                    Case Job.OffSiteConnectTypes.AlternateIP
                        cboOffsiteConnectType.Text = m_strOFFSITE_CONNECT_TYPE_ALTERNATE_IP
                    Case Job.OffSiteConnectTypes.ExternalIPOnly
                        cboOffsiteConnectType.Text = m_strOFFSITE_CONNECT_TYPE_EXTERNAL_ONLY
                    Case Job.OffSiteConnectTypes.InternalIPOnly
                        cboOffsiteConnectType.Text = m_strOFFSITE_CONNECT_TYPE_INTERNAL_ONLY
                End Select

                PopulateMonitorControls(objJob)
                PopulatePowerOptionControls(objJob)
                PopulatePurgeRuleControls(objJob)
                PopulateScheduleControls(objJob)
                PopulateTreeViewFromJob(objJob, objJob.Files, True)

            End With

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

End Class
