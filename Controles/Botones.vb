Namespace Controles

    ''' <summary>
    ''' The picture buttons cmdGrabar, cmdNuevo, cmdBorrar and cmdCargar, built like the parts
    ''' cmdBuscar and cmdAbrir: a 25x25 PictureBox whose ImageList holds the resting image (0)
    ''' and the hover image (1). Their art is not in the tree, so both are blank placeholders.
    ''' </summary>
    Public MustInherit Class BotonImagen
        Inherits PictureBox

        Private components As New Container
        Friend WithEvents ImageList As New ImageList(components)

        Protected Sub New()
            MyBase.New()
            ImageList.ColorDepth = ColorDepth.Depth32Bit
            ImageList.ImageSize = New Size(25, 25)
            ImageList.Images.Add(New Bitmap(25, 25))
            ImageList.Images.Add(New Bitmap(25, 25))
            BackColor = Color.WhiteSmoke
            BorderStyle = BorderStyle.FixedSingle
            Image = ImageList.Images(0)
            Size = New Size(25, 25)
            TabStop = False
            Visible = True
        End Sub

        Private Sub BotonImagen_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
            Image = ImageList.Images(1)
        End Sub

        Private Sub BotonImagen_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave
            Image = ImageList.Images(0)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

Namespace cmdGrabar
    Public Class cmdGrabar
        Inherits Controles.BotonImagen

        Public Sub New(ByVal Container As IContainer)
            MyClass.New()
            Container.Add(Me)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace

Namespace cmdNuevo
    Public Class cmdNuevo
        Inherits Controles.BotonImagen

        Public Sub New(ByVal Container As IContainer)
            MyClass.New()
            Container.Add(Me)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace

Namespace cmdBorrar
    Public Class cmdBorrar
        Inherits Controles.BotonImagen

        Public Sub New(ByVal Container As IContainer)
            MyClass.New()
            Container.Add(Me)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace

Namespace cmdCargar
    Public Class cmdCargar
        Inherits Controles.BotonImagen

        Public Sub New(ByVal Container As IContainer)
            MyClass.New()
            Container.Add(Me)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace
