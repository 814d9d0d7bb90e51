<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemoteAccessRequest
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnDenyAccess = New System.Windows.Forms.Button
        Me.btnAllowAccess = New System.Windows.Forms.Button
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblTimeout = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 52.31482!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.68518!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnDenyAccess, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAllowAccess, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(102, 104)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(216, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnDenyAccess
        '
        Me.btnDenyAccess.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDenyAccess.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDenyAccess.Location = New System.Drawing.Point(131, 3)
        Me.btnDenyAccess.Name = "btnDenyAccess"
        Me.btnDenyAccess.Size = New System.Drawing.Size(67, 23)
        Me.btnDenyAccess.TabIndex = 1
        Me.btnDenyAccess.Text = "Deny"
        '
        'btnAllowAccess
        '
        Me.btnAllowAccess.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAllowAccess.Location = New System.Drawing.Point(23, 3)
        Me.btnAllowAccess.Name = "btnAllowAccess"
        Me.btnAllowAccess.Size = New System.Drawing.Size(67, 23)
        Me.btnAllowAccess.TabIndex = 0
        Me.btnAllowAccess.Text = "Allow"
        '
        'lblMsg
        '
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Location = New System.Drawing.Point(12, 28)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(408, 59)
        Me.lblMsg.TabIndex = 1
        Me.lblMsg.Text = "Remote Access"
        '
        'lblTimeout
        '
        Me.lblTimeout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTimeout.Location = New System.Drawing.Point(12, 151)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(408, 59)
        Me.lblTimeout.TabIndex = 2
        '
        'frmRemoteAccessRequest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnDenyAccess
        Me.ClientSize = New System.Drawing.Size(435, 223)
        Me.Controls.Add(Me.lblTimeout)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRemoteAccessRequest"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Remote Access Request Received"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAllowAccess As System.Windows.Forms.Button
    Friend WithEvents btnDenyAccess As System.Windows.Forms.Button
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblTimeout As System.Windows.Forms.Label
End Class
