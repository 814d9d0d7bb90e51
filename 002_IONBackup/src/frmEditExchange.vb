''' <summary>
''' Edits a job's Exchange backup: the server and which storage groups to back up. The controls
''' mirror the wizard's Exchange page. Nothing is written to the job here: on save the caller
''' passes the controls to frmWizardGUI.UpdateExchange. Callers keep the form between openings,
''' so the controls hold the user's choices until then.
''' </summary>
Public Class frmEditExchange

#Region "Member Variables"

    Private m_objJob As Job
    Private m_objExchangeServers As JobExchangeServers
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

    ''' <summary>
    ''' True while the constructor shows the stored settings, so checking chkExchange then does
    ''' not ask the engine for the storage groups.
    ''' </summary>
    Private m_blnLoading As Boolean = False

#End Region

#Region "Constructors"

    Friend Sub New(ByVal objJob As Job, ByVal objExchangeServers As JobExchangeServers, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_objJob = objJob
        m_objExchangeServers = objExchangeServers
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

        m_blnLoading = True
        Try
            PopulateFromExchangeServers(objExchangeServers)
        Finally
            m_blnLoading = False
        End Try

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click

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
    ''' Turning Exchange backup on asks the engine for the server's storage groups, all checked,
    ''' as the wizard does.
    ''' </summary>
    Private Sub chkExchange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExchange.CheckedChanged
        Try
            If chkExchange.Checked And Not m_blnLoading Then
                Me.Cursor = Cursors.WaitCursor
                lvwExchangeStorageGroups.Items.Clear()

                Dim strReply As String = m_objWizard.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateExchangeStorageGroupsRequest, MessageTranslator.EventTypes.xoExchangeStorageGroupsReply)
                Dim objReply As MessageTranslator.xoExchangeStorageGroupsReply = MessageTranslator.GetExchangeStorageGroupsReply(strReply)
                If objReply.blnSuccess Then
                    txtExchangeServerName.Text = objReply.strServerName
                    For Each strPath As String In objReply.arlPaths
                        lvwExchangeStorageGroups.Items.Add(strPath, strPath, 0).Checked = True
                    Next
                Else
                    MessageBox.Show("Could not retrieve Exchange storage groups. [" & objReply.strMsg & "]", "Exchange", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    chkExchange.Checked = False
                End If

                Me.Cursor = Cursors.Default
            ElseIf Not chkExchange.Checked Then
                txtExchangeServerName.Clear()
            End If

            grpExchange.Enabled = chkExchange.Checked
        Catch ex As Exception
            chkExchange.Checked = False
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shows the job's Exchange server and its storage groups, checked. A job with no server
    ''' leaves Exchange backup off.
    ''' </summary>
    Private Sub PopulateFromExchangeServers(ByVal objServers As JobExchangeServers)

        If objServers Is Nothing OrElse objServers.Count = 0 Then
            chkExchange.Checked = False
            grpExchange.Enabled = False
            Exit Sub
        End If

        objServers.CurrentRowPosition = 0
        txtExchangeServerName.Text = objServers.ServerName

        lvwExchangeStorageGroups.Items.Clear()
        Dim objStorageGroups As ExchangeStorageGroups = objServers.StorageGroups
        If objStorageGroups IsNot Nothing Then
            For intIndex As Integer = 0 To objStorageGroups.Count - 1
                objStorageGroups.CurrentRowPosition = intIndex
                lvwExchangeStorageGroups.Items.Add(objStorageGroups.Name, objStorageGroups.Name, 0).Checked = True
            Next
        End If

        chkExchange.Checked = (objServers.Status = JobExchangeServers.JobDatabaseServerStatus.Active)
        grpExchange.Enabled = chkExchange.Checked

    End Sub

#End Region

End Class
