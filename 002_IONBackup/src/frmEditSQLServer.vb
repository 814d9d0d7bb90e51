''' <summary>
''' Edits a job's SQL Server backup: the instance, how to log on to it and which databases to
''' back up. The controls mirror the wizard's SQL Server page. Nothing is written to the job
''' here: on save the caller passes the controls to frmWizardGUI.UpdateSQLDatabases. Callers keep
''' the form between openings, so the controls hold the user's choices until then.
''' </summary>
Public Class frmEditSQLServer

#Region "Member Variables"

    ''' <summary>
    ''' The job is kept for the constructor's fallback below; the remote station decides, through
    ''' IsLocalEngine, whether SQL Server is queried in this process or through the engine.
    ''' </summary>
    Private m_objJob As Job
    Private m_objDatabaseServers As JobDatabaseServers
    Private m_rmsIONengine As RemoteStation
    ''' <summary>
    ''' Remote requests to the engine and the display of errors from most handlers go through the
    ''' wizard.
    ''' </summary>
    Private m_objWizard As frmWizardGUI

    ''' <summary>
    ''' True while the constructor shows the stored settings, so checking chkSQLServer then does
    ''' not test for SQL Client.
    ''' </summary>
    Private m_blnLoading As Boolean = False

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The full view passes no database servers; the job's own are used then.
    ''' </summary>
    Friend Sub New(ByVal objJob As Job, ByVal objDatabaseServers As JobDatabaseServers, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_objJob = objJob
        m_objDatabaseServers = objDatabaseServers
        ' When both the passed servers and the job are Nothing, PopulateFromDatabaseServers leaves
        ' SQL Server backup off.
        If m_objDatabaseServers Is Nothing AndAlso objJob IsNot Nothing Then m_objDatabaseServers = objJob.DatabaseServers
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

        ' PopulateFromDatabaseServers sets chkSQLServer.Checked, which raises CheckedChanged. The
        ' flag makes that handler skip the SQL Client test. Finally clears it even if population
        ' throws, so later checks by the user are still tested.
        m_blnLoading = True
        Try
            PopulateFromDatabaseServers(m_objDatabaseServers)
        Finally
            m_blnLoading = False
        End Try

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click

        ' With backup off the instance is not needed, so a blank box is accepted. With it on, a
        ' box of only spaces also keeps the dialog open.
        If chkSQLServer.Checked And cboSQLChooseInstance.Text.Trim = "" Then
            MessageBox.Show("Please choose the SQL Server instance to back up.", "SQL Server", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboSQLChooseInstance.Focus()
            Exit Sub
        End If

        ' The caller reads DialogResult to decide whether to pass the controls on, so it is set
        ' before closing.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        ' The cancel handler does not use sender or e, so Nothing is passed for both.
        Cancel_Button_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Turning SQL Server backup on needs SQL Client on the engine's station, as in the wizard.
    ''' </summary>
    Private Sub chkSQLServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSQLServer.CheckedChanged
        Try
            ' Only a switch to on, after loading, is tested. Unchecking falls through to the line
            ' that disables the group.
            If chkSQLServer.Checked And Not m_blnLoading Then
                Dim blnSqlClientIsInstalled As Boolean
                Dim strError As String = ""

                ' Only the local check fills strError; the engine's reply gives just a yes or no.
                If IsLocalEngine() Then
                    blnSqlClientIsInstalled = SqlServer.IsSQLDMOInstalled(strError)
                Else
                    Dim strReply As String = m_objWizard.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateSQLokRequest, MessageTranslator.EventTypes.xoSQLokReply)
                    blnSqlClientIsInstalled = MessageTranslator.GetSQLokReply(strReply).blnAvailable
                End If

                If Not blnSqlClientIsInstalled Then
                    MessageBox.Show("Cannot configure SQL Server databases because SQL Client is not installed." & vbCr & vbCr & "[" & strError & "]", "SQL Client Not Found", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    ' Unchecking re-enters this handler, which disables the group.
                    chkSQLServer.Checked = False
                End If
            End If

            ' This runs on every pass, including the re-entry after unchecking, so the group
            ' always follows the checkbox.
            grpSQLServer.Enabled = chkSQLServer.Checked
        Catch ex As Exception
            ' Unchecking re-enters this handler with Checked False, so it only disables the group
            ' and does not contact the engine again.
            chkSQLServer.Checked = False
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, and a switch raises it for each. The state is read
    ''' from optSQLAuthenticationSQLServer, not from sender.
    ''' </summary>
    Private Sub optSQLAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSQLAuthenticationSQLServer.CheckedChanged, optSQLAuthenticationWindows.CheckedChanged
        Try
            ' A user name and password are asked for only with SQL Server authentication.
            txtSQLUsername.Enabled = optSQLAuthenticationSQLServer.Checked
            txtSQLPassword.Enabled = optSQLAuthenticationSQLServer.Checked
            lblSQLUsername.Enabled = optSQLAuthenticationSQLServer.Checked
            lblSQLPassword.Enabled = optSQLAuthenticationSQLServer.Checked
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Instances are searched for once, the first time the list is opened.
    ''' </summary>
    Private Sub cboSQLChooseInstance_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSQLChooseInstance.DropDown
        Try
            ' The combo stays disabled during the search, and Finally enables it again even when
            ' the search fails. An empty result leaves Items.Count at 0, so the next drop-down
            ' searches again.
            cboSQLChooseInstance.Enabled = False

            If cboSQLChooseInstance.Items.Count = 0 Then
                PopulateSQLServerCombo()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        Finally
            cboSQLChooseInstance.Enabled = True
        End Try
    End Sub

    Private Sub lnkSQLConnect_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSQLConnect.LinkClicked
        Try
            ' Connection errors are shown with their own message instead of going through the
            ' wizard's exception handler.
            PopulateSQLDatabases()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "SQL Connect Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#Region "Methods"

    Private Function IsLocalEngine() As Boolean
        ' True means the engine has this process's station ID, so SqlServer is called directly
        ' instead of sending messages to the engine.
        Dim objLocalGlobals As New GlobalSettings
        Return m_rmsIONengine.StationID = objLocalGlobals.StationID
    End Function

    ''' <summary>
    ''' Shows the job's first database server and its databases, checked. A job with no server
    ''' leaves SQL Server backup off.
    ''' </summary>
    Private Sub PopulateFromDatabaseServers(ByVal objServers As JobDatabaseServers)

        If objServers Is Nothing OrElse objServers.Count = 0 Then
            chkSQLServer.Checked = False
            grpSQLServer.Enabled = False
            Exit Sub
        End If

        ' ServerName, AuthenticationType, Databases and Status read the current row, so only the
        ' first server is shown.
        objServers.CurrentRowPosition = 0

        cboSQLChooseInstance.Text = objServers.ServerName
        ' Checking a radio button raises optSQLAuthentication_CheckedChanged, which enables the
        ' user name and password boxes only for SQL Server authentication.
        If objServers.AuthenticationType = JobDatabaseServers.ServerAuthenticationTypes.SQLServer Then
            optSQLAuthenticationSQLServer.Checked = True
            txtSQLUsername.Text = objServers.UserName
            txtSQLPassword.Text = objServers.Password
        Else
            optSQLAuthenticationWindows.Checked = True
        End If

        lvwSQLDatabases.Items.Clear()
        Dim objDatabases As ServerDatabases = objServers.Databases
        If objDatabases IsNot Nothing Then
            For intIndex As Integer = 0 To objDatabases.Count - 1
                ' The row position must be set before Name and Status are read. Only databases
                ' whose status is Active start checked.
                objDatabases.CurrentRowPosition = intIndex
                Dim lviDatabase As ListViewItem = lvwSQLDatabases.Items.Add(objDatabases.Name, objDatabases.Name, 0)
                lviDatabase.Checked = (objDatabases.Status = ServerDatabases.ServerDatabaseStatus.Active)
            Next
        End If

        ' CheckedChanged fires only when the value changes. The next line therefore also sets the
        ' group when Checked stays at its designer value.
        chkSQLServer.Checked = (objServers.Status = JobDatabaseServers.JobExchangeServerStatuses.Active)
        grpSQLServer.Enabled = chkSQLServer.Checked

    End Sub

    Private Sub PopulateSQLServerCombo()
        ' 45 matches the wait given to the engine request below.
        Dim objProgress As New frmProgress("Searching for SQL Server instances...", 45)
        Try
            objProgress.Show(Me)
            ' DoEvents lets the progress form paint before the blocking search.
            Application.DoEvents()

            Dim arlServers As ArrayList
            If IsLocalEngine() Then
                arlServers = SqlServer.GetAvailableSQLServerInstances
            Else
                Dim strReply As String = m_objWizard.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateSQLAvailableInstancesRequest, MessageTranslator.EventTypes.xoSQLAvailableInstancesReply, 45)
                arlServers = MessageTranslator.GetSQLAvailableInstancesReply(strReply)
            End If

            ' The typed or stored instance is put back after the list is refilled and sorted. For
            ' example, a stored instance that the search does not find still stays in the box.
            Dim strCurrent As String = cboSQLChooseInstance.Text
            cboSQLChooseInstance.Items.Clear()
            If arlServers IsNot Nothing Then
                For Each strServer As String In arlServers
                    cboSQLChooseInstance.Items.Add(strServer)
                Next
            End If
            cboSQLChooseInstance.Sorted = True
            cboSQLChooseInstance.Text = strCurrent
        Finally
            ' Finally closes the progress form even when the search throws; the exception then
            ' reaches the DropDown handler.
            objProgress.Close()
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the databases of the chosen instance. Databases that were checked stay checked.
    ''' </summary>
    Private Sub PopulateSQLDatabases()
        ' The progress form's Timeout is also the wait passed to the engine request.
        Dim objProgress As New frmProgress("Connecting to SQL Server and retrieving databases...", 60)
        objProgress.Show(Me)
        Application.DoEvents()

        Try
            Me.Cursor = Cursors.WaitCursor

            Dim strError As String = ""
            Dim arlDatabases As ArrayList = Nothing

            ' Locally the Windows flag decides whether credentials are used. The remote request
            ' always carries the user name and password, together with the Windows choice.
            If IsLocalEngine() Then
                If optSQLAuthenticationSQLServer.Checked Then
                    arlDatabases = SqlServer.GetDatabasesFromSQLServer(cboSQLChooseInstance.Text, False, txtSQLUsername.Text, txtSQLPassword.Text)
                Else
                    arlDatabases = SqlServer.GetDatabasesFromSQLServer(cboSQLChooseInstance.Text, True, "", "")
                End If
            Else
                Dim strReply As String = m_objWizard.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateSQLDatabaseRequest(cboSQLChooseInstance.Text, _
                                                                                          txtSQLUsername.Text, txtSQLPassword.Text, optSQLAuthenticationWindows.Checked), _
                                                                                          MessageTranslator.EventTypes.xoSQLDatabasesReply, objProgress.Timeout)
                Dim objReply As MessageTranslator.xoSQLDatabasesReply = MessageTranslator.GetSQLDatabaseReply(strReply)
                If objReply.blnSuccess Then
                    arlDatabases = objReply.arlDBs
                Else
                    strError = objReply.strMsg
                End If
            End If

            ' A Nothing list means failure. The progress form is closed first so the message is
            ' not hidden behind it, and the outer Finally still runs afterwards.
            If arlDatabases Is Nothing Then
                objProgress.Close()
                MessageBox.Show("Databases could not be retrieved for the following reasons - " & strError, "SQL Server", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Checked names are remembered before the list is cleared. For example, with "Sales"
            ' checked and a reply of "Sales" and "HR", Sales stays checked and HR is added
            ' unchecked. A checked database missing from the reply is dropped.
            Dim colChecked As New Collections.Generic.List(Of String)
            For Each lviDatabase As ListViewItem In lvwSQLDatabases.CheckedItems
                colChecked.Add(lviDatabase.Text)
            Next

            ' BeginUpdate holds off repainting while the items are replaced; Finally always ends
            ' it.
            lvwSQLDatabases.BeginUpdate()
            Try
                lvwSQLDatabases.Items.Clear()
                For Each strDbName As String In arlDatabases
                    lvwSQLDatabases.Items.Add(strDbName, strDbName, 0).Checked = colChecked.Contains(strDbName)
                Next
                lvwSQLDatabases.Sort()
            Finally
                lvwSQLDatabases.EndUpdate()
            End Try
        Finally
            ' Cursor and progress form are reset on every exit, including the early one above.
            Me.Cursor = Cursors.Default
            objProgress.Close()
        End Try
    End Sub

#End Region

End Class
