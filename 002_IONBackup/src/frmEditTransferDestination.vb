''' <summary>
''' A dialog for choosing which remote station a backup Job transfers to, and how the offsite
''' connection is tried. The constructor fills two list views through the wizard form and maps the
''' job's connect type onto one of three fixed combo box strings. Load then selects the list item
''' whose Tag matches the job's current destination ID. The selection handlers copy the chosen
''' item's text and Tag into lblCurrentRemoteStation, and that label's Tag is the shared state read
''' by OK, the connection test and the alternate-IP check. OK writes the Tag and the combo choice
''' back into the job; every handler matches the combo by exact text, so the three strings must stay
''' identical everywhere they appear.
''' </summary>
Public Class frmEditTransferDestination

    ''' <summary>
    ''' Only OK writes into this object, so closing by Cancel leaves the job as it was passed in.
    ''' </summary>
    Private m_objJob As Job
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

#Region "Public Interfaces"
    Friend Sub New(ByVal objJob As Job, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)
        Try
            'This call is required by the Windows Form Designer.
            InitializeComponent()

            m_objJob = objJob
            m_rmsIONengine = rmsIONengine
            m_objWizard = objWizard

            'Populate the lists of stations and data centers
            'Populate the list of MyStations
            m_objWizard.UpdateListViewWithMyStations(lvwMyStations, False)
            'Populate the list of DataCenters
            m_objWizard.UpdateListViewWithDataCenters(lvwDataCenters, False)

            'Hide the data center tab if there are no data centers
            If lvwDataCenters.Items.Count = 0 Then
                ' The data center tab is removed, not hidden, so no one can open an empty list;
                ' the later checks against tabWhereDataCenters.Name then never match.
                If tbcWhereStations.TabPages.Contains(tabWhereDataCenters) Then _
                    tbcWhereStations.TabPages.Remove(tabWhereDataCenters)
            End If

            ' object to hold the various ways to connect to second station
            cboOffsiteConnectType.Items.Clear()
            cboOffsiteConnectType.Items.Add("Attempt connection to External IP only (most common)")
            cboOffsiteConnectType.Items.Add("Attempt connection to Internal IP only (transfers inside the same network)")
            cboOffsiteConnectType.Items.Add("Attempt connection to Alternate IP")

            ' If the job holds none of the three values, the combo text stays empty, and OK's
            ' Select Case then leaves the job's connect type unchanged.
            Select Case objJob.OffSiteConnectType
                Case Job.OffSiteConnectTypes.ExternalIPOnly
                    cboOffsiteConnectType.Text = "Attempt connection to External IP only (most common)"
                Case Job.OffSiteConnectTypes.InternalIPOnly
                    cboOffsiteConnectType.Text = "Attempt connection to Internal IP only (transfers inside the same network)"
                Case Job.OffSiteConnectTypes.AlternateIP
                    cboOffsiteConnectType.Text = "Attempt connection to Alternate IP"
            End Select
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the same Job passed to the constructor, so the caller sees whatever OK wrote into
    ''' it.
    ''' </summary>
    Friend ReadOnly Property Job() As Job
        Get
            Return m_objJob
        End Get
    End Property
#End Region

#Region "Private Event Handling"
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click
        ' CInt of the label's Tag becomes the destination: after a deselect the Tag is 0, so 0 is
        ' stored, and if the Tag was never set, CInt(Nothing) also gives 0.
        Try
            'Set the Source and Destination for the job to perform the
            'archive and transfer type operations
            m_objJob.DestinationStationID = CInt(lblCurrentRemoteStation.Tag)
            ' Matched by exact text; any other text falls through and the job's existing connect
            ' type is kept.
            Select Case cboOffsiteConnectType.Text
                Case "Attempt connection to External IP only (most common)"
                    m_objJob.OffSiteConnectType = Job.OffSiteConnectTypes.ExternalIPOnly
                Case "Attempt connection to Internal IP only (transfers inside the same network)"
                    m_objJob.OffSiteConnectType = Job.OffSiteConnectTypes.InternalIPOnly
                Case "Attempt connection to Alternate IP"
                    m_objJob.OffSiteConnectType = Job.OffSiteConnectTypes.AlternateIP
            End Select

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            Return
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
            Return
        End Try
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub lvwDataCenters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles lvwDataCenters.SelectedIndexChanged
        ' Acts only while the data center tab is active, so a selection change in a list on the
        ' other tab does not overwrite the label.
        If tbcWhereStations.SelectedTab.Name = tabWhereDataCenters.Name Then
            If (lvwDataCenters.SelectedItems.Count > 0) Then
                'Stores the item to relay which UserCC is being edited
                lblCurrentRemoteStation.Text = lvwDataCenters.SelectedItems.Item(0).Text
                lblCurrentRemoteStation.Tag = lvwDataCenters.SelectedItems.Item(0).Tag
                upbWhereTestConnection.Enabled = True
                cboOffsiteConnectType.Enabled = False
                ' Data centers are always reached by external IP, so the combo is forced to that
                ' choice and locked; setting Text raises the combo handler, which ignores this
                ' choice.
                cboOffsiteConnectType.Text = "Attempt connection to External IP only (most common)"
            Else
                lblCurrentRemoteStation.Text = ""
                upbWhereTestConnection.Enabled = False
                ' A Tag of 0 makes the connection test exit early and makes OK store destination
                ' 0.
                lblCurrentRemoteStation.Tag = 0
            End If
        End If
    End Sub
    Private Sub lvwMyStations_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles lvwMyStations.SelectedIndexChanged
        If tbcWhereStations.SelectedTab.Name = tabWhereMyStations.Name Then
            If (lvwMyStations.SelectedItems.Count > 0) Then
                'Stores the item to relay which UserCC is being edited
                lblCurrentRemoteStation.Text = lvwMyStations.SelectedItems.Item(0).Text
                lblCurrentRemoteStation.Tag = lvwMyStations.SelectedItems.Item(0).Tag
                upbWhereTestConnection.Enabled = True
                ' Calling the combo handler directly re-runs the alternate-IP check for the newly
                ' chosen station, so a station with no alternate IP drops back to external IP.
                cboOffsiteConnectType.Enabled = True
                ' set the offsite connection type based on the information collected previously.
                cboOffsiteConnectType_SelectedIndexChanged(sender, e)
            Else
                lblCurrentRemoteStation.Text = ""
                upbWhereTestConnection.Enabled = False
                lblCurrentRemoteStation.Tag = 0
            End If
        End If
    End Sub
    Private Sub btnSimpleWhereTestConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles upbWhereTestConnection.Click
        Try
            ' The button is disabled to block repeat clicks while a test runs; Finally re-enables
            ' it even when the Tag check below leaves through Exit Sub.
            upbWhereTestConnection.Enabled = False

            Dim strIP As String
            Dim intPort As Integer

            'Ensure that a destination ID was actually saved on the appropriate tag
            If IsNumeric(lblCurrentRemoteStation.Tag) = False OrElse CInt(lblCurrentRemoteStation.Tag) = 0 Then Exit Sub

            'Show the user that system is running
            Me.Cursor = Cursors.WaitCursor

            'Determine the IP and Port for the destination system
            strIP = ""
            ' The IP and port are read from the selected row's sub-items at the DisplayIndex of
            ' the IP and port columns; for example, if the port column displays third, SubItems(2)
            ' is parsed with CInt. If neither tab matches, "" and 0 are passed to the test.
            intPort = 0
            If tbcWhereStations.SelectedTab.Name = tabWhereMyStations.Name Then
                strIP = lvwMyStations.SelectedItems.Item(0).SubItems(colTransferMyStationsIP.DisplayIndex).Text
                intPort = CInt(lvwMyStations.SelectedItems.Item(0).SubItems(colTransferMyStationsPort.DisplayIndex).Text)
            ElseIf tbcWhereStations.SelectedTab.Name = tabWhereDataCenters.Name Then
                strIP = lvwDataCenters.SelectedItems.Item(0).SubItems(colTransferDCipAddress.DisplayIndex).Text
                intPort = CInt(lvwDataCenters.SelectedItems.Item(0).SubItems(colTransferDCport.DisplayIndex).Text)
            End If

            'Ensure we are get a valid connection successful or failed from the system
            If m_objWizard.TestConnectionToRemoteStation(strIP, intPort, CInt(lblCurrentRemoteStation.Tag)) = True Then
                Me.Cursor = Cursors.Default
                MessageBox.Show("Connection Successful!", "Connection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me.Cursor = Cursors.Default
                MessageBox.Show("Connection Failed!", "Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        Finally
            'Show the user that system is normal
            Me.Cursor = Cursors.Default
            upbWhereTestConnection.Enabled = True
        End Try
    End Sub
    Private Sub btnSimpleWhereRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles upbWhereRefresh.Click
        Try
            ' A refresh is only requested while the remote station reports Connected; otherwise
            ' the user is told to connect first and nothing is sent.
            If m_rmsIONengine.Connected Then
                'Ask the user if they want to update from the server
                If m_objWizard.RequestRemoteStationUpdate(True) Then
                    MessageBox.Show("Station information successfully updated from TalroTix servers", "Updates", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Station information could not be updated.", "Updates", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("A request cannot be made because you are not currently connected to the TalroTix server.  " & _
                          "Please attempt to connect and retry this operation", "Updates", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
            Return
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
            Return
        End Try
    End Sub
    Private Sub frmEditTransferDestination_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The form is shown before the search, and any list view without a handle gets its tab
            ' shown and messages pumped with DoEvents, so that item selection below applies to
            ' created controls.
            Me.Show()

            'Attempt to highlight the current ID set for this job
            Dim bolFound As Boolean
            Dim itmListItem As ListViewItem

            'First find it in the My Stations list
            bolFound = False
            If lvwMyStations.Created = False Then
                tabWhereMyStations.Show()
                Application.DoEvents()
            End If
            For Each itmListItem In lvwMyStations.Items
                ' Every item needs a Tag. Any exception in this handler is caught and reported,
                ' which also skips the column resizing at the end.
                If itmListItem.Tag.ToString = m_objJob.DestinationStationID.ToString Then
                    itmListItem.Selected = True
                    lblCurrentRemoteStation.Text = itmListItem.SubItems(colTransferMyStationsName.DisplayIndex).Text
                    lblCurrentRemoteStation.Tag = itmListItem.Tag
                    ' The label is set directly here instead of relying on the selection handler,
                    ' because that handler checks which tab is active, and the tab is switched
                    ' only after the item is selected.
                    tbcWhereStations.SelectedTab = tabWhereMyStations
                    bolFound = True
                    Exit For
                End If
            Next

            ' Data centers are searched only when My Stations had no match, so an ID present in
            ' both lists resolves to My Stations.
            If bolFound = False Then
                'If it isn't in the My Stations list, then try in the Data Centers list
                If lvwDataCenters.Items.Count > 0 Then
                    If lvwDataCenters.Created = False Then Application.DoEvents()
                    For Each itmListItem In lvwDataCenters.Items
                        If itmListItem.Tag.ToString = m_objJob.DestinationStationID.ToString Then
                            itmListItem.Selected = True
                            lblCurrentRemoteStation.Text = itmListItem.SubItems(colTransferDCname.DisplayIndex).Text
                            lblCurrentRemoteStation.Tag = itmListItem.Tag
                            tbcWhereStations.SelectedTab = tabWhereDataCenters
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Columns are sized to their header widths once the lists and selection are settled.
            lvwDataCenters.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            lvwMyStations.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' The embedded control's cancel takes the same path as the Cancel button, with no sender or
    ''' event arguments.
    ''' </summary>
    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        'Simulate a Cancel button click
        Cancel_Button_Click(Nothing, Nothing)
    End Sub
#End Region

    Private Sub cboOffsiteConnectType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboOffsiteConnectType.SelectedIndexChanged
        Try
            ' Only the alternate-IP choice needs checking, since it depends on data stored for the
            ' selected station.
            If cboOffsiteConnectType.Text = "Attempt connection to Alternate IP" Then
                ' look to see if there is an alternate ip address for the currently selected station
                If IsNumeric(lblCurrentRemoteStation.Tag) Then
                    ' A StoredStations object is built from the label's Tag and the remote station
                    ' to read that station's alternate IP address.
                    Dim objStoredStation As New StoredStations(CInt(lblCurrentRemoteStation.Tag), m_rmsIONengine)
                    If objStoredStation.AlternateIPAddress = "" Then
                        MessageBox.Show("The current station you have selected does not have an alternate IP assigned.  To assign an alternate IP address go to ""Stations"" from the Welcome Screen.", "Alternatives", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Reverting the text raises this handler again, but the external choice
                        ' fails the first check, so it does not loop.
                        cboOffsiteConnectType.Text = "Attempt connection to External IP only (most common)"
                    End If
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub
End Class
