Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Namespace stock
Partial Public Class stock1
    Private max As New Funcion.Funcion
    Private cnn As New SqlConnection
    Private ds As New DataSet

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' ResizeRedraw makes every resize repaint the whole client area, so the gradient from
            ' OnPaintBackground is redrawn to the new size instead of leaving stretched or stale
            ' edges.
            Me.ResizeRedraw = True
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation)
        End Try
        Me.BackColor = System.Drawing.Color.FromArgb(230, 230, 230)
        ' Captions are set before the fields are cleared, so the form starts with labelled buttons
        ' and empty Código and Descripcion boxes.
        texto()
        Limpiar()
    End Sub
    Private Sub BottomRightColor_ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged
        ' Redibuja el formulario para que se vean los cambios dinámicos.
        MyBase.Refresh()
    End Sub
    Private Sub TopLeftColor_ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged
        ' Redibuja el formulario para que se vean los cambios dinámicos.
        MyBase.Refresh()
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor in
    ''' place of the base background painting, so BackColor does not show through.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            ' LinearGradientBrush throws on an empty rectangle, such as a minimized form, and the
            ' empty Catch swallows that so painting does not fail.
            brush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is Nothing if construction threw, so it is disposed only when it was
            ' actually created.
            If Not IsNothing(brush) Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Maps a style number to an "R, G, B" text triple; for example, Color(6) returns "130, 150,
    ''' 180", and any value outside 1 to 7 returns Nothing.
    ''' </summary>
    Function Color(ByVal estilo As Integer) As String
        Dim pal_color As String = Nothing
        Select Case (estilo)
            Case 1
                pal_color = "230, 230, 230"
            Case 2
                pal_color = "230, 130, 230"
            Case 3
                pal_color = "230, 230, 130"
            Case 4
                pal_color = "130, 230, 230"
            Case 5
                pal_color = "130, 130, 130"
            Case 6
                pal_color = "130, 150, 180"
            Case 7
                pal_color = "60, 90, 160"
        End Select
        Color = pal_color
    End Function
    ''' <summary>
    ''' Puts the form into entry mode, where only Grabar and Cancelar stay enabled and the cursor
    ''' goes to the first field.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Me.cmdNuevo.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdModificar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdEliminar.Enabled = False
        Me.TextBox1.Focus()
    End Sub
    Sub texto()

        Me.Label1.Text = "Código:"
        Me.Label2.Text = "Descripcion"

        ' The ampersand sets the access key, so Alt+N triggers Nuevo.
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"
    End Sub
    Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
    End Sub
End Class
End Namespace
