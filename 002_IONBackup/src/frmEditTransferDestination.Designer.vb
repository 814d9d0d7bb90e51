<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditTransferDestination
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCurrentRemoteStation = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.tbcWhereStations = New System.Windows.Forms.TabControl()
        Me.tabWhereDataCenters = New System.Windows.Forms.TabPage()
        Me.lvwDataCenters = New System.Windows.Forms.ListView()
        Me.colTransferDCcompanyName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferDCname = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferDCipAddress = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferDCport = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabWhereMyStations = New System.Windows.Forms.TabPage()
        Me.lvwMyStations = New System.Windows.Forms.ListView()
        Me.colTransferMyStationsName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferMyStationsIP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferMyStationsPort = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferMyStationsLocalIP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferMyStationsLicenseType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferMyStationsMonitored = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferMyStationsReceiveEnabled = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferMyStationsFreeSpace = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTransferMyStationsAlternateIP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cboOffsiteConnectType = New System.Windows.Forms.ComboBox()
        Me.upbWhereRefresh = New ION_Backup.UniversePictureButton3()
        Me.upbWhereTestConnection = New ION_Backup.UniversePictureButton3()
        Me.upbOK = New ION_Backup.UniversePictureButton3()
        Me.upbCancel = New ION_Backup.UniversePictureButton3()
        Me.uscEdit = New ION_Backup.UniverseSimpleContainer()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tbcWhereStations.SuspendLayout()
        Me.tabWhereDataCenters.SuspendLayout()
        Me.tabWhereMyStations.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(656, 414)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(162, 36)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'lblCurrentRemoteStation
        '
        Me.lblCurrentRemoteStation.AutoSize = True
        Me.lblCurrentRemoteStation.BackColor = System.Drawing.Color.White
        Me.lblCurrentRemoteStation.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentRemoteStation.Location = New System.Drawing.Point(351, 346)
        Me.lblCurrentRemoteStation.Name = "lblCurrentRemoteStation"
        Me.lblCurrentRemoteStation.Size = New System.Drawing.Size(124, 16)
        Me.lblCurrentRemoteStation.TabIndex = 11
        Me.lblCurrentRemoteStation.Text = "<No Name Given>"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.White
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(173, 346)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(156, 16)
        Me.Label33.TabIndex = 10
        Me.Label33.Text = "Current Storage Location:"
        '
        'tbcWhereStations
        '
        Me.tbcWhereStations.Controls.Add(Me.tabWhereDataCenters)
        Me.tbcWhereStations.Controls.Add(Me.tabWhereMyStations)
        Me.tbcWhereStations.Location = New System.Drawing.Point(167, 21)
        Me.tbcWhereStations.Name = "tbcWhereStations"
        Me.tbcWhereStations.SelectedIndex = 0
        Me.tbcWhereStations.Size = New System.Drawing.Size(653, 312)
        Me.tbcWhereStations.TabIndex = 12
        '
        'tabWhereDataCenters
        '
        Me.tabWhereDataCenters.Controls.Add(Me.lvwDataCenters)
        Me.tabWhereDataCenters.Location = New System.Drawing.Point(4, 23)
        Me.tabWhereDataCenters.Name = "tabWhereDataCenters"
        Me.tabWhereDataCenters.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWhereDataCenters.Size = New System.Drawing.Size(645, 285)
        Me.tabWhereDataCenters.TabIndex = 0
        Me.tabWhereDataCenters.Text = "Data Centers"
        Me.tabWhereDataCenters.UseVisualStyleBackColor = True
        '
        'lvwDataCenters
        '
        Me.lvwDataCenters.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvwDataCenters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTransferDCcompanyName, Me.colTransferDCname, Me.colTransferDCipAddress, Me.colTransferDCport})
        Me.lvwDataCenters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwDataCenters.FullRowSelect = True
        Me.lvwDataCenters.Location = New System.Drawing.Point(3, 3)
        Me.lvwDataCenters.Name = "lvwDataCenters"
        Me.lvwDataCenters.Size = New System.Drawing.Size(639, 279)
        Me.lvwDataCenters.TabIndex = 1
        Me.lvwDataCenters.UseCompatibleStateImageBehavior = False
        Me.lvwDataCenters.View = System.Windows.Forms.View.Details
        '
        'colTransferDCcompanyName
        '
        Me.colTransferDCcompanyName.Text = "Company Name"
        Me.colTransferDCcompanyName.Width = 122
        '
        'colTransferDCname
        '
        Me.colTransferDCname.Text = "Name"
        Me.colTransferDCname.Width = 126
        '
        'colTransferDCipAddress
        '
        Me.colTransferDCipAddress.Text = "IP Address"
        Me.colTransferDCipAddress.Width = 180
        '
        'colTransferDCport
        '
        Me.colTransferDCport.Text = "Port"
        Me.colTransferDCport.Width = 98
        '
        'tabWhereMyStations
        '
        Me.tabWhereMyStations.Controls.Add(Me.lvwMyStations)
        Me.tabWhereMyStations.Location = New System.Drawing.Point(4, 23)
        Me.tabWhereMyStations.Name = "tabWhereMyStations"
        Me.tabWhereMyStations.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWhereMyStations.Size = New System.Drawing.Size(645, 285)
        Me.tabWhereMyStations.TabIndex = 1
        Me.tabWhereMyStations.Text = "My Stations"
        Me.tabWhereMyStations.UseVisualStyleBackColor = True
        '
        'lvwMyStations
        '
        Me.lvwMyStations.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvwMyStations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTransferMyStationsName, Me.colTransferMyStationsIP, Me.colTransferMyStationsPort, Me.colTransferMyStationsLocalIP, Me.colTransferMyStationsLicenseType, Me.colTransferMyStationsMonitored, Me.colTransferMyStationsReceiveEnabled, Me.colTransferMyStationsFreeSpace, Me.colTransferMyStationsAlternateIP})
        Me.lvwMyStations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwMyStations.FullRowSelect = True
        Me.lvwMyStations.Location = New System.Drawing.Point(3, 3)
        Me.lvwMyStations.Name = "lvwMyStations"
        Me.lvwMyStations.Size = New System.Drawing.Size(639, 279)
        Me.lvwMyStations.TabIndex = 4
        Me.lvwMyStations.UseCompatibleStateImageBehavior = False
        Me.lvwMyStations.View = System.Windows.Forms.View.Details
        '
        'colTransferMyStationsName
        '
        Me.colTransferMyStationsName.Text = "Name"
        '
        'colTransferMyStationsIP
        '
        Me.colTransferMyStationsIP.Text = "IP Address"
        Me.colTransferMyStationsIP.Width = 74
        '
        'colTransferMyStationsPort
        '
        Me.colTransferMyStationsPort.Text = "Port"
        '
        'colTransferMyStationsLocalIP
        '
        Me.colTransferMyStationsLocalIP.Text = "Local IP"
        Me.colTransferMyStationsLocalIP.Width = 39
        '
        'colTransferMyStationsLicenseType
        '
        Me.colTransferMyStationsLicenseType.Text = "License Type"
        Me.colTransferMyStationsLicenseType.Width = 93
        '
        'colTransferMyStationsMonitored
        '
        Me.colTransferMyStationsMonitored.Text = "Monitored"
        '
        'colTransferMyStationsReceiveEnabled
        '
        Me.colTransferMyStationsReceiveEnabled.Text = "Receive Enabled"
        Me.colTransferMyStationsReceiveEnabled.Width = 89
        '
        'colTransferMyStationsFreeSpace
        '
        Me.colTransferMyStationsFreeSpace.Text = "Free Space"
        '
        'colTransferMyStationsAlternateIP
        '
        Me.colTransferMyStationsAlternateIP.Text = "Alternate IP"
        Me.colTransferMyStationsAlternateIP.Width = 115
        '
        'cboOffsiteConnectType
        '
        Me.cboOffsiteConnectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffsiteConnectType.FormattingEnabled = True
        Me.cboOffsiteConnectType.Location = New System.Drawing.Point(174, 373)
        Me.cboOffsiteConnectType.Name = "cboOffsiteConnectType"
        Me.cboOffsiteConnectType.Size = New System.Drawing.Size(641, 22)
        Me.cboOffsiteConnectType.TabIndex = 15
        '
        'upbWhereRefresh
        '
        Me.upbWhereRefresh.AutoSizeToImage = True
        Me.upbWhereRefresh.BackColor = System.Drawing.Color.White
        Me.upbWhereRefresh.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWhereRefresh.FlatAppearance.BorderSize = 0
        Me.upbWhereRefresh.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbWhereRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbWhereRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbWhereRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWhereRefresh.Image = My.Resources.Resources.btn_refresh_long
        Me.upbWhereRefresh.Location = New System.Drawing.Point(554, 342)
        Me.upbWhereRefresh.MouseDownImage = My.Resources.Resources.btn_refresh_long_md
        Me.upbWhereRefresh.MouseHoverImage = My.Resources.Resources.btn_refresh_long_mo
        Me.upbWhereRefresh.Name = "upbWhereRefresh"
        Me.upbWhereRefresh.NormalImage = My.Resources.Resources.btn_refresh_long
        Me.upbWhereRefresh.Size = New System.Drawing.Size(129, 25)
        Me.upbWhereRefresh.TabIndex = 14
        Me.upbWhereRefresh.UseVisualStyleBackColor = False
        '
        'upbWhereTestConnection
        '
        Me.upbWhereTestConnection.AutoSizeToImage = True
        Me.upbWhereTestConnection.BackColor = System.Drawing.Color.White
        Me.upbWhereTestConnection.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWhereTestConnection.FlatAppearance.BorderSize = 0
        Me.upbWhereTestConnection.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbWhereTestConnection.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbWhereTestConnection.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbWhereTestConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWhereTestConnection.Image = My.Resources.Resources.button_testcon
        Me.upbWhereTestConnection.Location = New System.Drawing.Point(689, 342)
        Me.upbWhereTestConnection.MouseDownImage = My.Resources.Resources.button_testcon_md
        Me.upbWhereTestConnection.MouseHoverImage = My.Resources.Resources.button_testcon_mo
        Me.upbWhereTestConnection.Name = "upbWhereTestConnection"
        Me.upbWhereTestConnection.NormalImage = My.Resources.Resources.button_testcon
        Me.upbWhereTestConnection.Size = New System.Drawing.Size(129, 25)
        Me.upbWhereTestConnection.TabIndex = 13
        Me.upbWhereTestConnection.UseVisualStyleBackColor = False
        '
        'upbOK
        '
        Me.upbOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbOK.AutoSizeToImage = True
        Me.upbOK.BackColor = System.Drawing.Color.Transparent
        Me.upbOK.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbOK.FlatAppearance.BorderSize = 0
        Me.upbOK.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbOK.Image = My.Resources.Resources.button_ok
        Me.upbOK.Location = New System.Drawing.Point(3, 4)
        Me.upbOK.MouseDownImage = My.Resources.Resources.button_ok_md
        Me.upbOK.MouseHoverImage = My.Resources.Resources.button_ok_mo
        Me.upbOK.Name = "upbOK"
        Me.upbOK.NormalImage = My.Resources.Resources.button_ok
        Me.upbOK.Size = New System.Drawing.Size(75, 29)
        Me.upbOK.TabIndex = 0
        Me.upbOK.UseVisualStyleBackColor = False
        '
        'upbCancel
        '
        Me.upbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbCancel.AutoSizeToImage = True
        Me.upbCancel.BackColor = System.Drawing.Color.Transparent
        Me.upbCancel.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbCancel.FlatAppearance.BorderSize = 0
        Me.upbCancel.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbCancel.Image = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Location = New System.Drawing.Point(84, 4)
        Me.upbCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(75, 29)
        Me.upbCancel.TabIndex = 1
        Me.upbCancel.UseVisualStyleBackColor = False
        '
        'uscEdit
        '
        Me.uscEdit.BackButtonVisible = False
        Me.uscEdit.BackColor = System.Drawing.Color.White
        Me.uscEdit.BubbleImage = Nothing
        Me.uscEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscEdit.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscEdit.HelpLinkText = "Help"
        Me.uscEdit.HideHelpLink = True
        Me.uscEdit.HideIONGuy = True
        Me.uscEdit.HideNavigationButtons = True
        Me.uscEdit.Location = New System.Drawing.Point(0, 0)
        Me.uscEdit.Name = "uscEdit"
        Me.uscEdit.Size = New System.Drawing.Size(832, 462)
        Me.uscEdit.TabIndex = 4
        '
        'frmEditTransferDestination
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 462)
        Me.Controls.Add(Me.cboOffsiteConnectType)
        Me.Controls.Add(Me.upbWhereRefresh)
        Me.Controls.Add(Me.upbWhereTestConnection)
        Me.Controls.Add(Me.tbcWhereStations)
        Me.Controls.Add(Me.lblCurrentRemoteStation)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditTransferDestination"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Transfer Destination"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tbcWhereStations.ResumeLayout(False)
        Me.tabWhereDataCenters.ResumeLayout(False)
        Me.tabWhereMyStations.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As UniversePictureButton3
    Friend WithEvents upbCancel As UniversePictureButton3
    Friend WithEvents uscEdit As UniverseSimpleContainer
    Friend WithEvents lblCurrentRemoteStation As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents tbcWhereStations As System.Windows.Forms.TabControl
    Friend WithEvents tabWhereDataCenters As System.Windows.Forms.TabPage
    Friend WithEvents tabWhereMyStations As System.Windows.Forms.TabPage
    Friend WithEvents upbWhereRefresh As UniversePictureButton3
    Friend WithEvents upbWhereTestConnection As UniversePictureButton3
    Friend WithEvents lvwDataCenters As System.Windows.Forms.ListView
    Friend WithEvents colTransferDCcompanyName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferDCname As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferDCipAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferDCport As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwMyStations As System.Windows.Forms.ListView
    Friend WithEvents colTransferMyStationsName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsIP As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsPort As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsLocalIP As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsLicenseType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsMonitored As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsReceiveEnabled As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsFreeSpace As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsAlternateIP As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboOffsiteConnectType As System.Windows.Forms.ComboBox
End Class
