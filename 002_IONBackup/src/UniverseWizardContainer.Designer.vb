<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UniverseWizardContainer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.SplitContainer = New System.Windows.Forms.SplitContainer
        Me.lnkCancel = New System.Windows.Forms.LinkLabel
        Me.lnkSchedule = New System.Windows.Forms.LinkLabel
        Me.lnkStartEditJob = New System.Windows.Forms.LinkLabel
        Me.lnkSettings = New System.Windows.Forms.LinkLabel
        Me.lnkWhere = New System.Windows.Forms.LinkLabel
        Me.lnkWelcomePage = New System.Windows.Forms.LinkLabel
        Me.lnkAboutTalroTix = New System.Windows.Forms.LinkLabel
        Me.lnkWhat = New System.Windows.Forms.LinkLabel
        Me.lnkConfirmation = New System.Windows.Forms.LinkLabel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.lnkPrevious = New System.Windows.Forms.LinkLabel
        Me.lnkNext = New System.Windows.Forms.LinkLabel
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer
        '
        Me.SplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Margin = New System.Windows.Forms.Padding(4)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkCancel)
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkSchedule)
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkStartEditJob)
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkSettings)
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkWhere)
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkWelcomePage)
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkAboutTalroTix)
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkWhat)
        Me.SplitContainer.Panel1.Controls.Add(Me.lnkConfirmation)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.TableLayoutPanel3)
        Me.SplitContainer.Size = New System.Drawing.Size(928, 414)
        Me.SplitContainer.SplitterDistance = 146
        Me.SplitContainer.SplitterWidth = 5
        Me.SplitContainer.TabIndex = 0
        '
        'lnkCancel
        '
        Me.lnkCancel.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkCancel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCancel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkCancel.LinkColor = System.Drawing.Color.Red
        Me.lnkCancel.Location = New System.Drawing.Point(4, 273)
        Me.lnkCancel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkCancel.Name = "lnkCancel"
        Me.lnkCancel.Size = New System.Drawing.Size(136, 18)
        Me.lnkCancel.TabIndex = 7
        Me.lnkCancel.TabStop = True
        Me.lnkCancel.Text = "Cancel"
        Me.lnkCancel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkCancel.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkSchedule
        '
        Me.lnkSchedule.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkSchedule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkSchedule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSchedule.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkSchedule.LinkColor = System.Drawing.Color.Black
        Me.lnkSchedule.Location = New System.Drawing.Point(4, 209)
        Me.lnkSchedule.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkSchedule.Name = "lnkSchedule"
        Me.lnkSchedule.Size = New System.Drawing.Size(136, 18)
        Me.lnkSchedule.TabIndex = 5
        Me.lnkSchedule.TabStop = True
        Me.lnkSchedule.Text = "Schedule"
        Me.lnkSchedule.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkSchedule.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkStartEditJob
        '
        Me.lnkStartEditJob.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkStartEditJob.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkStartEditJob.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkStartEditJob.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkStartEditJob.LinkColor = System.Drawing.Color.Black
        Me.lnkStartEditJob.Location = New System.Drawing.Point(4, 81)
        Me.lnkStartEditJob.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkStartEditJob.Name = "lnkStartEditJob"
        Me.lnkStartEditJob.Size = New System.Drawing.Size(136, 18)
        Me.lnkStartEditJob.TabIndex = 1
        Me.lnkStartEditJob.TabStop = True
        Me.lnkStartEditJob.Text = "Start / Edit Backup"
        Me.lnkStartEditJob.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkStartEditJob.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkSettings
        '
        Me.lnkSettings.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkSettings.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSettings.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkSettings.LinkColor = System.Drawing.Color.Black
        Me.lnkSettings.Location = New System.Drawing.Point(4, 177)
        Me.lnkSettings.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkSettings.Name = "lnkSettings"
        Me.lnkSettings.Size = New System.Drawing.Size(136, 18)
        Me.lnkSettings.TabIndex = 4
        Me.lnkSettings.TabStop = True
        Me.lnkSettings.Text = "Settings"
        Me.lnkSettings.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkSettings.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkWhere
        '
        Me.lnkWhere.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkWhere.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkWhere.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkWhere.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkWhere.LinkColor = System.Drawing.Color.Black
        Me.lnkWhere.Location = New System.Drawing.Point(4, 145)
        Me.lnkWhere.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkWhere.Name = "lnkWhere"
        Me.lnkWhere.Size = New System.Drawing.Size(136, 18)
        Me.lnkWhere.TabIndex = 3
        Me.lnkWhere.TabStop = True
        Me.lnkWhere.Text = "Where to Backup"
        Me.lnkWhere.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkWhere.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkWelcomePage
        '
        Me.lnkWelcomePage.ActiveLinkColor = System.Drawing.Color.Yellow
        Me.lnkWelcomePage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkWelcomePage.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkWelcomePage.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lnkWelcomePage.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.lnkWelcomePage.LinkColor = System.Drawing.Color.Blue
        Me.lnkWelcomePage.Location = New System.Drawing.Point(4, 31)
        Me.lnkWelcomePage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkWelcomePage.Name = "lnkWelcomePage"
        Me.lnkWelcomePage.Size = New System.Drawing.Size(136, 18)
        Me.lnkWelcomePage.TabIndex = 0
        Me.lnkWelcomePage.TabStop = True
        Me.lnkWelcomePage.Text = "Welcome Page"
        Me.lnkWelcomePage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkWelcomePage.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lnkAboutTalroTix
        '
        Me.lnkAboutTalroTix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkAboutTalroTix.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkAboutTalroTix.Location = New System.Drawing.Point(4, 386)
        Me.lnkAboutTalroTix.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkAboutTalroTix.Name = "lnkAboutTalroTix"
        Me.lnkAboutTalroTix.Size = New System.Drawing.Size(136, 17)
        Me.lnkAboutTalroTix.TabIndex = 8
        Me.lnkAboutTalroTix.TabStop = True
        Me.lnkAboutTalroTix.Text = "About TalroTix"
        Me.lnkAboutTalroTix.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkWhat
        '
        Me.lnkWhat.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkWhat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkWhat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkWhat.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkWhat.LinkColor = System.Drawing.Color.Black
        Me.lnkWhat.Location = New System.Drawing.Point(4, 113)
        Me.lnkWhat.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkWhat.Name = "lnkWhat"
        Me.lnkWhat.Size = New System.Drawing.Size(136, 18)
        Me.lnkWhat.TabIndex = 2
        Me.lnkWhat.TabStop = True
        Me.lnkWhat.Text = "What to Backup"
        Me.lnkWhat.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkWhat.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkConfirmation
        '
        Me.lnkConfirmation.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkConfirmation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkConfirmation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkConfirmation.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkConfirmation.LinkColor = System.Drawing.Color.Black
        Me.lnkConfirmation.Location = New System.Drawing.Point(4, 241)
        Me.lnkConfirmation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkConfirmation.Name = "lnkConfirmation"
        Me.lnkConfirmation.Size = New System.Drawing.Size(136, 18)
        Me.lnkConfirmation.TabIndex = 6
        Me.lnkConfirmation.TabStop = True
        Me.lnkConfirmation.Text = "Confirmation"
        Me.lnkConfirmation.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkConfirmation.VisitedLinkColor = System.Drawing.Color.Black
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 59.375!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.625!))
        Me.TableLayoutPanel3.Controls.Add(Me.lnkPrevious, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lnkNext, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(610, 387)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(161, 22)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'lnkPrevious
        '
        Me.lnkPrevious.ActiveLinkColor = System.Drawing.Color.Yellow
        Me.lnkPrevious.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lnkPrevious.AutoSize = True
        Me.lnkPrevious.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPrevious.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lnkPrevious.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.lnkPrevious.LinkColor = System.Drawing.Color.Blue
        Me.lnkPrevious.Location = New System.Drawing.Point(8, 0)
        Me.lnkPrevious.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkPrevious.Name = "lnkPrevious"
        Me.lnkPrevious.Size = New System.Drawing.Size(78, 18)
        Me.lnkPrevious.TabIndex = 1
        Me.lnkPrevious.TabStop = True
        Me.lnkPrevious.Text = "< Previous"
        Me.lnkPrevious.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lnkNext
        '
        Me.lnkNext.ActiveLinkColor = System.Drawing.Color.Yellow
        Me.lnkNext.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lnkNext.AutoSize = True
        Me.lnkNext.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkNext.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lnkNext.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.lnkNext.LinkColor = System.Drawing.Color.Blue
        Me.lnkNext.Location = New System.Drawing.Point(100, 0)
        Me.lnkNext.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkNext.Name = "lnkNext"
        Me.lnkNext.Size = New System.Drawing.Size(55, 18)
        Me.lnkNext.TabIndex = 0
        Me.lnkNext.TabStop = True
        Me.lnkNext.Text = "Next >"
        Me.lnkNext.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'UniverseWizardContainer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "UniverseWizardContainer"
        Me.Size = New System.Drawing.Size(928, 414)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents lnkSchedule As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkStartEditJob As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSettings As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkWhere As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkWelcomePage As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAboutTalroTix As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkWhat As System.Windows.Forms.LinkLabel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lnkNext As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkPrevious As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCancel As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkConfirmation As System.Windows.Forms.LinkLabel

End Class
