<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdater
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
        Me.picHappy = New System.Windows.Forms.PictureBox()
        CType(Me.picHappy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picHappy
        '
        Me.picHappy.Dock = System.Windows.Forms.DockStyle.Top
        Me.picHappy.Image = My.Resources.Resources.updating_ION
        Me.picHappy.Location = New System.Drawing.Point(0, 0)
        Me.picHappy.Name = "picHappy"
        Me.picHappy.Size = New System.Drawing.Size(519, 142)
        Me.picHappy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picHappy.TabIndex = 1
        Me.picHappy.TabStop = False
        '
        'frmUpdater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(519, 137)
        Me.ControlBox = False
        Me.Controls.Add(Me.picHappy)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdater"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ION Updater"
        Me.TopMost = True
        CType(Me.picHappy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picHappy As System.Windows.Forms.PictureBox

End Class
