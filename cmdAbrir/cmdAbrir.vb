Partial Public Class cmdAbrir

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Requerido para admitir el Diseñador de Windows Forms
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()
        BackColor = Color.WhiteSmoke
        BorderStyle = BorderStyle.FixedSingle
        ' Index 0 is the normal icon and index 1 the hover icon; the ImageList must hold both.
        Image = ImageList.Images(0)
        ' Matches the 25x25 ImageList size, so icons are not cropped.
        Size = New Size(25, 25)
        TabStop = False
        Visible = True
    End Sub

    Private Sub cmdAbrir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Image = ImageList.Images(1)
    End Sub

    Private Sub cmdAbrir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        Image = ImageList.Images(0)
    End Sub

End Class
