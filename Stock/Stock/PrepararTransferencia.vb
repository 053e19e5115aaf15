' Dialog that asks how much of a current quantity to transfer, and closes with OK only when the
' amount is positive and no larger than that quantity. The constructor sets both amount fields to
' "0" with no decimals, and Load adds the Escape handler. The background is a diagonal gradient
' between color1 and color2, repainted whenever the form is resized.
Namespace Stock
Partial Public Class PrepararTransferencia
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Callers set color1 and color2, and OnPaintBackground reads both on every paint to build the
    ''' gradient.
    ''' </summary>
    Public color1 As System.Drawing.Color
    Public color2 As System.Drawing.Color

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        Limpiar()
        Principal.AsignarEventos(Me)
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent()
        TxtMoneda1.TxtMonedaDecimales = 0
        TxtMoneda2.TxtMonedaDecimales = 0
    End Sub

    ''' <summary>
    ''' Any error while building or filling with the brush is caught and ignored, so the background
    ''' is simply left unpainted; Finally disposes the brush whenever one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, _
                                                    color1, color2, _
                                                   System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not (brush Is Nothing) Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a full Refresh is needed to redraw it across
    ''' the new area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    Private Sub PrepararTransferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
    End Sub

    ''' <summary>
    ''' Escape (character 27) closes the dialog with Cancel; Texto attaches this to the form's
    ''' KeyPress when the form loads.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            DialogResult = DialogResult.Cancel
            Close()
        End If
    End Sub

    Private Sub Limpiar()
        Me.TxtMoneda1.Text = "0"
        Me.TxtMoneda2.Text = "0"
    End Sub

    Private Sub Texto()
        Label1.Text = "Cantidad Actual"
        Label2.Text = "Cantidad a Transferir"

        AddHandler MyBase.KeyPress, AddressOf Salir

    End Sub

#Region "... KeyPress ..."
    ''' <summary>
    ''' Characters missing from Principal.StringCadena are dropped by marking the event handled; an
    ''' allowed Enter moves focus to cmdAceptar instead.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdAceptar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Checks run in order: empty, not positive, then above the current quantity. For example, with
    ''' a current quantity of 10, entering 15 shows a message and resets the field to 10, while
    ''' entering 10 returns OK.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click

        If Me.TxtMoneda2.Text.Equals("") Then
            MsgBox("Ingrese Cantidad a Transferir", MsgBoxStyle.Information, "Producción Actual")
            TxtMoneda2.Focus()
        Else
            If CDec(Me.TxtMoneda2.Text) <= 0 Then
                MsgBox("Ingrese Cantidad a Transferir", MsgBoxStyle.Information, "Producción Actual")
                Me.TxtMoneda2.Focus()
            Else
                If CDec(Me.TxtMoneda2.Text) > CDec(Me.TxtMoneda1.Text) Then
                    MsgBox("La Cantidad a Transferir debe ser menor o igual a la Cantidad Actual", MsgBoxStyle.Information, "Producción Actual")
                    Me.TxtMoneda2.TextoSQL(CStr(CDec(Me.TxtMoneda1.Text)))
                    Me.TxtMoneda2.Focus()
                Else
                    DialogResult = DialogResult.OK
                End If
            End If
        End If

    End Sub

End Class
End Namespace
