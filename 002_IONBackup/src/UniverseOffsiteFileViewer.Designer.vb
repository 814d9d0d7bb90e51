Partial Public Class UniverseOffsiteFileViewer
    Inherits System.Windows.Forms.TreeView

#Region " Component Designer generated code "

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    Private WithEvents imlDirectory As ImageList
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.imlDirectory = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'imlDirectory
        '
        Me.imlDirectory.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlDirectory.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlDirectory.TransparentColor = System.Drawing.Color.Transparent
        '
        'UniverseOffsiteFileViewer
        '
        Me.ImageIndex = 0
        Me.ImageList = Me.imlDirectory
        Me.LineColor = System.Drawing.Color.Black
        Me.SelectedImageIndex = 0
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
