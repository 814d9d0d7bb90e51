' Shows the licenses from a license info reply in a list view and lets the user pick one. The
' result goes back through DialogResult and SelectedLicenseID. Setting LicenseInfoReply rebuilds
' the list, one row per license, and stores each license ID in its row's Tag. OK and double-click
' run the same checks before closing with OK: a row is selected, it is not already applied to a
' station, the operating system is not blocked, and a non-evaluation workstation license is not
' going onto a server OS.
Option Strict On
Option Explicit On

Imports ION_Engine.MessageTranslator

Public Class frmSelectLicense

#Region "Global Declarations"
    ''' <summary>
    ''' Holds the reply last handed to the form; PopulateLicenseInfo walks its stcLicenseInfo array
    ''' to build the rows.
    ''' </summary>
    Private m_stcLicenseInfoReply As LicenseInfoReply
#End Region

#Region "Property Procedures"
    Friend Property LicenseInfoReply() As LicenseInfoReply
        Get
            Return m_stcLicenseInfoReply
        End Get
        Set(ByVal value As LicenseInfoReply)
            m_stcLicenseInfoReply = value

            ' Assigning the reply rebuilds the list view at once, so a second assignment replaces
            ' every row rather than adding to them.
            PopulateLicenseInfo()
        End Set
    End Property

    Friend ReadOnly Property SelectedLicenseID() As Integer
        Get
            Try
                ' The Tag holds the intLicenseID stored by PopulateLicenseInfo. With no row
                ' selected, SelectedItems(0) throws, which is logged and turned into 0.
                Return CInt(lvwLicenses.SelectedItems(0).Tag)
            Catch exp As Exception
                g_objLogger.Log(exp, "")

                Return 0
            End Try
        End Get
    End Property
#End Region

#Region "Event Handlers"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        Try
            ' Setting DialogResult before closing lets the code that showed the dialog see Cancel.
            Me.DialogResult = DialogResult.Cancel

            Me.Close()
        Catch exp As Exception
            g_objLogger.Log(exp, "")

            MessageBox.Show(exp.Message, exp.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbOK.Click
        Try
            ' Each failed check shows a warning and returns, leaving the dialog open so the user
            ' can choose again.
            If lvwLicenses.SelectedItems.Count = 0 Then
                MessageBox.Show("You must select a license first!", "Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Exit Sub
            ElseIf lvwLicenses.SelectedItems(0).Text.ToLower.Contains("applied to") Then
                MessageBox.Show("You cannot select a license that is already applied to another station!", "Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Exit Sub
            End If

            Dim OS As OperatingSystem = Environment.OSVersion

            If OS.Platform = PlatformID.Unix Then
                MessageBox.Show("No idea how you got this to run on Unix but we have no support for it so we're going to have to deny ya", "wow", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            Else
                ' Win32Windows minor versions 0, 10 and 90 stop here without closing the form. NT
                ' majors 3 and 4 only show a message and carry on. Major 5 and any other version
                ' pass through with no message.
                Select Case OS.Platform
                    Case PlatformID.Win32Windows
                        Select Case OS.Version.Minor
                            Case 0
                                MessageBox.Show("No idea how you got this to run on Windows 95 but we have no support for it.  Please contact Example Software to resolve this issue.", "wow", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                Exit Sub
                            Case 10
                                MessageBox.Show("No idea how you got this to run on Windows 98 but we have no support for it.  Please contact Example Software to resolve this issue.", "wow", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                Exit Sub
                            Case 90
                                MessageBox.Show("No idea how you got this to run on Windows 98 but we have no support for it.  Please contact Example Software to resolve this issue.", "wow", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                Exit Sub
                        End Select
                    Case PlatformID.Win32NT
                        Select Case OS.Version.Major
                            Case 3
                                MessageBox.Show("No idea how you got this to run on Windows NT but we have no support for it.  You may stil install this license but it is not supported", "wow", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 4
                                MessageBox.Show("No idea how you got this to run on Windows NT but we have no support for it.  You may stil install this license but it is not supported", "wow", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 5
                                Select Case OS.Version.Minor
                                    Case 0
                                        'Windows 2000

                                    Case 1
                                        'Windows XP

                                    Case 2
                                        'Windows Server 2003
                                End Select
                        End Select
                End Select
            End If

            ' Evaluation licenses skip the server test. Any other type without "server" in its
            ' text, such as "Registered Workstation", is refused when the OS full name contains
            ' "server", while "Registered Server" passes on any OS.
            If Not lvwLicenses.SelectedItems(0).SubItems(colType.Index).Text.ToLower.Contains("evaluation") Then
                If Not lvwLicenses.SelectedItems(0).SubItems(colType.Index).Text.ToLower.Contains("server") And _
                My.Computer.Info.OSFullName.ToLower.Contains("server") Then
                    MessageBox.Show("You cannot apply a workstation license to a server operating system!", "Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Exit Sub
                End If
            End If

            ' Only reached once every check has passed; the caller can then read SelectedLicenseID
            ' from the still-selected row.
            Me.DialogResult = DialogResult.OK

            Me.Close()
        Catch exp As Exception
            g_objLogger.Log(exp, "")

            MessageBox.Show(exp.Message, exp.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lvwLicenses_DoubleClickie_poo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwLicenses.DoubleClick
        Try
            ' Double-clicking a row runs the full OK validation, so the form closes only when
            ' pressing OK would close it.
            btnOK_Click(sender, e)
        Catch exp As Exception
            g_objLogger.Log(exp, "")

            MessageBox.Show(exp.Message, exp.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Helper Functions"
    Private Sub PopulateLicenseInfo()
        ' Clearing first keeps rows from an earlier reply from staying in the list.
        lvwLicenses.Items.Clear()

        With LicenseInfoReply
            For Each liInstall As LicenseInfo In m_stcLicenseInfoReply.stcLicenseInfo
                ' Display
                Dim lviInstall As ListViewItem = lvwLicenses.Items.Add(GetStatusFromLicenseInfo(liInstall))

                ' Type
                If liInstall.strLicenseType.ToLower = "registeredworkstation" Then
                    ' The type is added as the first sub-item, and btnOK_Click reads it back
                    ' through colType.Index, so the two must agree. Only the two registered types
                    ' get friendlier text; any other type string is shown as received, and the
                    ' "evaluation" and "server" substring tests look at that text.
                    lviInstall.SubItems.Add("Registered Workstation")
                ElseIf liInstall.strLicenseType.ToLower = "registeredserver" Then
                    lviInstall.SubItems.Add("Registered Server")
                Else
                    lviInstall.SubItems.Add(liInstall.strLicenseType.ToString)
                End If

                ' Can Backup
                If liInstall.blnCanBackup = True Then
                    ' The four capability sub-items always follow in this order: backup, send,
                    ' receive, monitor. Each shows "Yes" or "No".
                    lviInstall.SubItems.Add("Yes")
                Else
                    lviInstall.SubItems.Add("No")
                End If

                ' Can Send
                If liInstall.blnCanSend = True Then
                    lviInstall.SubItems.Add("Yes")
                Else
                    lviInstall.SubItems.Add("No")
                End If

                ' can recieve
                If liInstall.blnCanReceive = True Then
                    lviInstall.SubItems.Add("Yes")
                Else
                    lviInstall.SubItems.Add("No")
                End If

                ' can monitor
                If liInstall.blnCanMonitor = True Then
                    lviInstall.SubItems.Add("Yes")
                Else
                    lviInstall.SubItems.Add("No")
                End If

                ' expiration
                If liInstall.blnExpires = True Then
                    ' Shown in the current culture's short date format; licenses that do not
                    ' expire show fixed text instead.
                    lviInstall.SubItems.Add(liInstall.dteExpiration.ToShortDateString)
                Else
                    lviInstall.SubItems.Add("Doesn't Expire")
                End If

                ' ID
                lviInstall.Tag = liInstall.intLicenseID
            Next

            lvwLicenses.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        End With
    End Sub

    ''' <summary>
    ''' A station ID of 0 means the license is not assigned. Otherwise the user-given name is
    ''' preferred, and the code falls back to the ID when the name is blank or only spaces. For
    ''' example, ID 7 with the name "  " gives "Applied to Station ID 7".
    ''' </summary>
    Private Function GetStatusFromLicenseInfo(ByVal li As LicenseInfo) As String
        With li
            If .intStationID <> 0 Then
                If .strStationUserGivenName.Trim <> "" Then
                    Return "Applied to " & .strStationUserGivenName
                Else
                    Return "Applied to Station ID " & .intStationID.ToString
                End If
            Else
                Return "Not Applied"
            End If
        End With
    End Function
#End Region

End Class
