<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessageBox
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
        Me.btnSendError = New System.Windows.Forms.Button
        Me.btnDontSend = New System.Windows.Forms.Button
        Me.lblMsg = New System.Windows.Forms.Label
        Me.rtbError = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'btnSendError
        '
        Me.btnSendError.Location = New System.Drawing.Point(44, 218)
        Me.btnSendError.Name = "btnSendError"
        Me.btnSendError.Size = New System.Drawing.Size(211, 29)
        Me.btnSendError.TabIndex = 0
        Me.btnSendError.Text = "Send Error to Contoso Software"
        Me.btnSendError.UseVisualStyleBackColor = True
        '
        'btnDontSend
        '
        Me.btnDontSend.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDontSend.Location = New System.Drawing.Point(261, 218)
        Me.btnDontSend.Name = "btnDontSend"
        Me.btnDontSend.Size = New System.Drawing.Size(192, 29)
        Me.btnDontSend.TabIndex = 1
        Me.btnDontSend.Text = "Continue without sending"
        Me.btnDontSend.UseVisualStyleBackColor = True
        '
        'lblMsg
        '
        Me.lblMsg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblMsg.Location = New System.Drawing.Point(17, 9)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(475, 83)
        Me.lblMsg.TabIndex = 2
        Me.lblMsg.Text = "An error has occured during the operation of ION.  You may send this error to the" & _
            " support team at Contoso Software.  This will help us to ensure that this issue is " & _
            "resolved in future releases."
        '
        'rtbError
        '
        Me.rtbError.BackColor = System.Drawing.SystemColors.Control
        Me.rtbError.Location = New System.Drawing.Point(17, 95)
        Me.rtbError.Name = "rtbError"
        Me.rtbError.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.rtbError.Size = New System.Drawing.Size(475, 117)
        Me.rtbError.TabIndex = 3
        Me.rtbError.Text = ""
        '
        'frmMessageBox
        '
        Me.AcceptButton = Me.btnSendError
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnDontSend
        Me.ClientSize = New System.Drawing.Size(507, 259)
        Me.Controls.Add(Me.rtbError)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.btnDontSend)
        Me.Controls.Add(Me.btnSendError)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessageBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Error"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSendError As System.Windows.Forms.Button
    Friend WithEvents btnDontSend As System.Windows.Forms.Button
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents rtbError As System.Windows.Forms.RichTextBox
End Class
