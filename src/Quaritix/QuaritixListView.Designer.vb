Namespace Quaritix
    Partial Class QuaritixListView
        Inherits System.Windows.Forms.ListView

        Friend WithEvents imIcons As System.Windows.Forms.ImageList

        Private components As System.ComponentModel.IContainer

        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(QuaritixListView))
            Me.imIcons = New System.Windows.Forms.ImageList(Me.components)
            '
            'imIcons
            '
            Me.imIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
            Me.imIcons.ImageSize = New System.Drawing.Size(16, 16)
            Me.imIcons.ImageStream = CType(resources.GetObject("imIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.imIcons.TransparentColor = System.Drawing.Color.Transparent

        End Sub

    End Class
End Namespace
