<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectLicense
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvwLicenses = New System.Windows.Forms.ListView
        Me.colStatus = New System.Windows.Forms.ColumnHeader
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colCB = New System.Windows.Forms.ColumnHeader
        Me.colCS = New System.Windows.Forms.ColumnHeader
        Me.colReceive = New System.Windows.Forms.ColumnHeader
        Me.colMonitor = New System.Windows.Forms.ColumnHeader
        Me.colExpires = New System.Windows.Forms.ColumnHeader
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbOK = New UniversePictureButton3
        Me.upbCancel = New UniversePictureButton3
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvwLicenses
        '
        Me.lvwLicenses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwLicenses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStatus, Me.colType, Me.colCB, Me.colCS, Me.colReceive, Me.colMonitor, Me.colExpires})
        Me.lvwLicenses.FullRowSelect = True
        Me.lvwLicenses.GridLines = True
        Me.lvwLicenses.Location = New System.Drawing.Point(14, 13)
        Me.lvwLicenses.MultiSelect = False
        Me.lvwLicenses.Name = "lvwLicenses"
        Me.lvwLicenses.Size = New System.Drawing.Size(714, 196)
        Me.lvwLicenses.TabIndex = 3
        Me.lvwLicenses.UseCompatibleStateImageBehavior = False
        Me.lvwLicenses.View = System.Windows.Forms.View.Details
        '
        'colStatus
        '
        Me.colStatus.Text = "Status"
        Me.colStatus.Width = 170
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 105
        '
        'colCB
        '
        Me.colCB.Text = "Backup"
        '
        'colCS
        '
        Me.colCS.Text = "Send"
        '
        'colReceive
        '
        Me.colReceive.Text = "Receive"
        '
        'colMonitor
        '
        Me.colMonitor.Text = "Monitor"
        '
        'colExpires
        '
        Me.colExpires.Text = "Expires"
        Me.colExpires.Width = 94
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(558, 226)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 31)
        Me.TableLayoutPanel1.TabIndex = 4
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
        Me.upbOK.Image = My.Resources.button_ok
        Me.upbOK.Location = New System.Drawing.Point(6, 3)
        Me.upbOK.MouseDownImage = My.Resources.button_ok_md
        Me.upbOK.MouseHoverImage = My.Resources.button_ok_mo
        Me.upbOK.Name = "upbOK"
        Me.upbOK.NormalImage = My.Resources.button_ok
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
        Me.upbCancel.Image = My.Resources.simple_btn_cancel
        Me.upbCancel.Location = New System.Drawing.Point(91, 3)
        Me.upbCancel.MouseDownImage = My.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = My.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(76, 25)
        Me.upbCancel.TabIndex = 12
        Me.upbCancel.UseVisualStyleBackColor = False
        '
        'frmSelectLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 269)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lvwLicenses)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.MaximizeBox = False
        Me.Name = "frmSelectLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select License"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwLicenses As System.Windows.Forms.ListView
    Friend WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCB As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCS As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReceive As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMonitor As System.Windows.Forms.ColumnHeader
    Friend WithEvents colExpires As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As UniversePictureButton3
    Friend WithEvents upbCancel As UniversePictureButton3

End Class
