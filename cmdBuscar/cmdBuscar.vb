' Shows a 25-by-25 bordered picture that swaps between two images from its image list: image 0 at
' rest and after the pointer leaves, image 1 while the pointer moves over it.
Imports System.ComponentModel

Public Class cmdBuscar
    Inherits System.Windows.Forms.PictureBox

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        BackColor = Color.WhiteSmoke

        Me.BorderStyle = BorderStyle.FixedSingle

        ' The list needs at least two images, since the MouseMove handler shows index 1.
        Me.Image = ImageList.Images(0)

        Me.Size = New Size(25, 25)

        Me.TabStop = False

        Me.Visible = True

    End Sub

    Private Sub cmdBuscar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Me.Image = Me.ImageList.Images(1)
    End Sub

    Private Sub cmdBuscar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        Me.Image = Me.ImageList.Images(0)

    End Sub

End Class
