<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestExcludeRule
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTestExcludeRule))
        Me.imlYo = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtRule = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRuleAppliedTo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lvwIncludedFiles = New System.Windows.Forms.ListView
        Me.colIncludedFileName = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lvwExcludedFiles = New System.Windows.Forms.ListView
        Me.colExcludedFileName = New System.Windows.Forms.ColumnHeader
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.upbCancel = New UniversePictureButton3
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlYo
        '
        Me.imlYo.Images.AddStrip(CType(resources.GetObject("imlYo.ImageStrip"), System.Drawing.Image))
        Me.imlYo.TransparentColor = System.Drawing.Color.Transparent
        Me.imlYo.Images.SetKeyName(0, "folder")
        Me.imlYo.Images.SetKeyName(1, "file")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtRule)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtRuleAppliedTo)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(615, 90)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Exclude Rule"
        '
        'txtRule
        '
        Me.txtRule.Location = New System.Drawing.Point(206, 52)
        Me.txtRule.Name = "txtRule"
        Me.txtRule.ReadOnly = True
        Me.txtRule.Size = New System.Drawing.Size(403, 22)
        Me.txtRule.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Rule:"
        '
        'txtRuleAppliedTo
        '
        Me.txtRuleAppliedTo.Location = New System.Drawing.Point(206, 27)
        Me.txtRuleAppliedTo.Name = "txtRuleAppliedTo"
        Me.txtRuleAppliedTo.ReadOnly = True
        Me.txtRuleAppliedTo.Size = New System.Drawing.Size(403, 22)
        Me.txtRuleAppliedTo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Rule currently be applied to:"
        '
        'lvwIncludedFiles
        '
        Me.lvwIncludedFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIncludedFileName})
        Me.lvwIncludedFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwIncludedFiles.Location = New System.Drawing.Point(3, 18)
        Me.lvwIncludedFiles.Name = "lvwIncludedFiles"
        Me.lvwIncludedFiles.Size = New System.Drawing.Size(295, 329)
        Me.lvwIncludedFiles.SmallImageList = Me.imlYo
        Me.lvwIncludedFiles.TabIndex = 0
        Me.lvwIncludedFiles.UseCompatibleStateImageBehavior = False
        Me.lvwIncludedFiles.View = System.Windows.Forms.View.Details
        '
        'colIncludedFileName
        '
        Me.colIncludedFileName.Text = "File Name"
        Me.colIncludedFileName.Width = 289
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lvwIncludedFiles)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 109)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(301, 350)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Included folders and files"
        '
        'lvwExcludedFiles
        '
        Me.lvwExcludedFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colExcludedFileName})
        Me.lvwExcludedFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwExcludedFiles.Location = New System.Drawing.Point(3, 18)
        Me.lvwExcludedFiles.Name = "lvwExcludedFiles"
        Me.lvwExcludedFiles.Size = New System.Drawing.Size(295, 329)
        Me.lvwExcludedFiles.SmallImageList = Me.imlYo
        Me.lvwExcludedFiles.TabIndex = 0
        Me.lvwExcludedFiles.UseCompatibleStateImageBehavior = False
        Me.lvwExcludedFiles.View = System.Windows.Forms.View.Details
        '
        'colExcludedFileName
        '
        Me.colExcludedFileName.Text = "File Name"
        Me.colExcludedFileName.Width = 290
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lvwExcludedFiles)
        Me.GroupBox2.Location = New System.Drawing.Point(322, 109)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(301, 350)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Exclude folders and files"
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
        Me.upbCancel.Image = My.Resources.Resources.button_close
        Me.upbCancel.Location = New System.Drawing.Point(544, 475)
        Me.upbCancel.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbCancel.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.Resources.button_close
        Me.upbCancel.Size = New System.Drawing.Size(76, 23)
        Me.upbCancel.TabIndex = 14
        Me.upbCancel.UseVisualStyleBackColor = False
        '
        'frmTestExcludeRule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 510)
        Me.Controls.Add(Me.upbCancel)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTextExcludeRule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Exclude Rule Test"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRule As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRuleAppliedTo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents imlYo As System.Windows.Forms.ImageList
    Friend WithEvents lvwIncludedFiles As System.Windows.Forms.ListView
    Friend WithEvents colIncludedFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvwExcludedFiles As System.Windows.Forms.ListView
    Friend WithEvents colExcludedFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents upbCancel As UniversePictureButton3

End Class
