<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlternateIp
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtAlternateIPAddress = New System.Windows.Forms.TextBox()
        Me.txtCurrentIP = New System.Windows.Forms.TextBox()
        Me.txtStationName = New System.Windows.Forms.TextBox()
        Me.lnkAlternateIPAddress = New System.Windows.Forms.LinkLabel()
        Me.lnkCurrentIPAddress = New System.Windows.Forms.LinkLabel()
        Me.lnkStationName = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.upbOK = New UniversePictureButton3()
        Me.upbCancel = New UniversePictureButton3()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtAlternateIPAddress)
        Me.GroupBox1.Controls.Add(Me.txtCurrentIP)
        Me.GroupBox1.Controls.Add(Me.txtStationName)
        Me.GroupBox1.Controls.Add(Me.lnkAlternateIPAddress)
        Me.GroupBox1.Controls.Add(Me.lnkCurrentIPAddress)
        Me.GroupBox1.Controls.Add(Me.lnkStationName)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(475, 128)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtAlternateIPAddress
        '
        Me.txtAlternateIPAddress.Location = New System.Drawing.Point(183, 85)
        Me.txtAlternateIPAddress.Name = "txtAlternateIPAddress"
        Me.txtAlternateIPAddress.Size = New System.Drawing.Size(249, 26)
        Me.txtAlternateIPAddress.TabIndex = 5
        '
        'txtCurrentIP
        '
        Me.txtCurrentIP.Location = New System.Drawing.Point(183, 53)
        Me.txtCurrentIP.Name = "txtCurrentIP"
        Me.txtCurrentIP.ReadOnly = True
        Me.txtCurrentIP.Size = New System.Drawing.Size(105, 26)
        Me.txtCurrentIP.TabIndex = 3
        '
        'txtStationName
        '
        Me.txtStationName.Location = New System.Drawing.Point(183, 21)
        Me.txtStationName.Name = "txtStationName"
        Me.txtStationName.ReadOnly = True
        Me.txtStationName.Size = New System.Drawing.Size(249, 26)
        Me.txtStationName.TabIndex = 1
        '
        'lnkAlternateIPAddress
        '
        Me.lnkAlternateIPAddress.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkAlternateIPAddress.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lnkAlternateIPAddress.AutoSize = True
        Me.lnkAlternateIPAddress.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkAlternateIPAddress.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkAlternateIPAddress.LinkColor = System.Drawing.Color.Black
        Me.lnkAlternateIPAddress.Location = New System.Drawing.Point(22, 88)
        Me.lnkAlternateIPAddress.Name = "lnkAlternateIPAddress"
        Me.lnkAlternateIPAddress.Size = New System.Drawing.Size(147, 18)
        Me.lnkAlternateIPAddress.TabIndex = 4
        Me.lnkAlternateIPAddress.TabStop = True
        Me.lnkAlternateIPAddress.Text = "Alternate IP Address:"
        Me.lnkAlternateIPAddress.VisitedLinkColor = System.Drawing.Color.Orange
        '
        'lnkCurrentIPAddress
        '
        Me.lnkCurrentIPAddress.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkCurrentIPAddress.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lnkCurrentIPAddress.AutoSize = True
        Me.lnkCurrentIPAddress.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCurrentIPAddress.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkCurrentIPAddress.LinkColor = System.Drawing.Color.Black
        Me.lnkCurrentIPAddress.Location = New System.Drawing.Point(22, 56)
        Me.lnkCurrentIPAddress.Name = "lnkCurrentIPAddress"
        Me.lnkCurrentIPAddress.Size = New System.Drawing.Size(137, 18)
        Me.lnkCurrentIPAddress.TabIndex = 2
        Me.lnkCurrentIPAddress.TabStop = True
        Me.lnkCurrentIPAddress.Text = "Current IP Address:"
        Me.lnkCurrentIPAddress.VisitedLinkColor = System.Drawing.Color.Orange
        '
        'lnkStationName
        '
        Me.lnkStationName.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkStationName.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lnkStationName.AutoSize = True
        Me.lnkStationName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkStationName.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkStationName.LinkColor = System.Drawing.Color.Black
        Me.lnkStationName.Location = New System.Drawing.Point(22, 24)
        Me.lnkStationName.Name = "lnkStationName"
        Me.lnkStationName.Size = New System.Drawing.Size(101, 18)
        Me.lnkStationName.TabIndex = 0
        Me.lnkStationName.TabStop = True
        Me.lnkStationName.Text = "Station Name:"
        Me.lnkStationName.VisitedLinkColor = System.Drawing.Color.Orange
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(325, 154)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 31)
        Me.TableLayoutPanel1.TabIndex = 5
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
        Me.upbOK.Location = New System.Drawing.Point(6, 3)
        Me.upbOK.MouseDownImage = My.Resources.Resources.button_ok_md
        Me.upbOK.MouseHoverImage = My.Resources.Resources.button_ok_mo
        Me.upbOK.Name = "upbOK"
        Me.upbOK.NormalImage = My.Resources.Resources.button_ok
        Me.upbOK.Size = New System.Drawing.Size(76, 25)
        Me.upbOK.TabIndex = 11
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
        Me.upbCancel.Location = New System.Drawing.Point(91, 3)
        Me.upbCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(76, 25)
        Me.upbCancel.TabIndex = 12
        Me.upbCancel.UseVisualStyleBackColor = False
        '
        'frmAlternateIp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 197)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlternateIp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alternate IP Address"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkAlternateIPAddress As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCurrentIPAddress As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkStationName As System.Windows.Forms.LinkLabel
    Private WithEvents txtCurrentIP As System.Windows.Forms.TextBox
    Private WithEvents txtStationName As System.Windows.Forms.TextBox
    Private WithEvents txtAlternateIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As UniversePictureButton3
    Friend WithEvents upbCancel As UniversePictureButton3
End Class
