Partial Public Class UniverseDatabaseIndexViewer
    Inherits System.Windows.Forms.TreeView

#Region " Component Designer generated code "

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    Private WithEvents imlDirectory As ImageList
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UniverseDatabaseIndexViewer))
        Me.imlDirectory = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'imlDirectory
        '
        Me.imlDirectory.Images.AddStrip(CType(resources.GetObject("imlDirectory.ImageStrip"), System.Drawing.Image))
        Me.imlDirectory.TransparentColor = System.Drawing.Color.Transparent
        Me.imlDirectory.Images.SetKeyName(0, "INFO.ICO")
        Me.imlDirectory.Images.SetKeyName(1, "Database Server")
        Me.imlDirectory.Images.SetKeyName(2, "Database")
        '
        'UniverseDatabaseIndexViewer
        '
        Me.ImageIndex = 0
        Me.ImageList = Me.imlDirectory
        Me.LineColor = System.Drawing.Color.Black
        Me.SelectedImageIndex = 0
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
