' A modal dialog for picking a unit of measure and entering quantities; it only sets DialogResult,
' so the caller reads the fields afterwards. The unit goes in TextBox1: Tag holds its key, Text
' its number and Label3 its description. These are filled either by the '*' lookup or by
' validation on leaving the box. Enter and the arrow keys cycle focus through TextBox1,
' TxtMoneda1, TxtMoneda2 and TxtMoneda3, skipping TxtMoneda2 while it is read-only. TxtMoneda3 is
' derived from TxtMoneda2 and TxtMoneda4.
Namespace Stock
Partial Public Class CompraUnidadMedida
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Color names for the background gradient, set by the caller; an unusable value only makes
    ''' painting fail silently.
    ''' </summary>
    Public color1 As String
    Public color2 As String

    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

        AddHandler Me.KeyPress, AddressOf Me.Salir

        ' TxtMoneda1 and TxtMoneda4 show 5 decimals, while TxtMoneda2 and TxtMoneda3 use the
        ' shared quantity precision.
        Me.TxtMoneda1.TxtMonedaDecimales = 5
        Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda4.TxtMonedaDecimales = 5
        ' Limpiar leaves TxtMoneda4 and Label20.Tag untouched, so the caller must fill them before
        ' the dialog's calculations use them.
        Call Limpiar()
    End Sub

    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush
        Try
            ' Runs from color1 at the top left to color2 at the bottom right of the client area.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Color.FromName(color1), Color.FromName(color2), System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing when its constructor throws, for example on an empty client
            ' area, so it is only disposed when it was created.
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)

        ' The Escape character code equals Keys.Escape (27); setting Cancel closes the modal
        ' dialog.
        If Tecla = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

    End Sub

    Private Sub Limpiar()
        Label20.Text = ""
        ' A Tag of 0 marks that no unit is chosen.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label3.Text = ""

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            Me.TxtMoneda1.Focus()
        End If

        ' Code 42 is '*', which opens the unit lookup; Buscar_Tabla reports its choice through the
        ' shared Campo_* values, where a key of "0" means nothing was picked.
        If Tecla = 42 Then
            Call Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label3.Text = ""
            Else
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas

            End If
            ' Keeps the '*' out of the text box.
            e.Handled = True
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            ' With TxtMoneda2 locked, Enter jumps to TxtMoneda3 and makes it editable.
            If Me.TxtMoneda2.ReadOnly Then
                Me.TxtMoneda3.ReadOnly = False
                Me.TxtMoneda3.Focus()
            Else
                Me.TxtMoneda2.Focus()
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            Me.TxtMoneda3.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            Me.cmdAceptar.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Flechas de control
        Select Case e.KeyCode
            ' The arrows wrap around, so Up from the first field goes to the last.
            Case Keys.Up
                Me.TxtMoneda3.Focus()

            Case Keys.Down
                Me.TxtMoneda1.Focus()

        End Select

    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        ' Flechas de control
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()

            Case Keys.Down
                If Me.TxtMoneda2.ReadOnly Then
                    Me.TxtMoneda3.Focus()
                Else
                    Me.TxtMoneda2.Focus()
                End If
        End Select

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        ' Flechas de control
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()

            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        ' Flechas de control
        Select Case e.KeyCode
            Case Keys.Up
                If Me.TxtMoneda2.ReadOnly Then
                    Me.TxtMoneda1.Focus()
                Else
                    Me.TxtMoneda2.Focus()
                End If

            Case Keys.Down
                Me.TextBox1.Focus()
        End Select

    End Sub

    Public Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim X As WinPopup.WinPopup

        ' The typed code is checked against UNIDADMEDIDA for the current company, and the check's
        ' result is passed to Mensaje.
        Mensaje((funcion.validacion_codigo_tabla_dependiente(cmdAceptar, TextBox1, Label3, "CODMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", "NUMMEDIDA", CStr(EmpCodigo))), X)
        If TextBox1.Text <> "" Then
            ' If the unit key matches what Validar_Tabla returns for the product key in
            ' Label20.Tag, TxtMoneda2 is fixed at 1 and locked; otherwise it is editable.
            If Val(TextBox1.Tag) = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(Label20.Tag), CStr(EmpCodigo)) Then
                TxtMoneda2.TextoSQL(1)
                Me.TxtMoneda2.ReadOnly = True
            Else
                Me.TxtMoneda2.ReadOnly = False
            End If
        End If
    End Sub

    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        Dim Num As Decimal = TxtMoneda2.Text
        ' Both sides are evaluated because And does not short-circuit. For example, 24 with
        ' TxtMoneda4 = 6 gives 4, and 25 gives round(4.1667) = 4; a zero or negative value on
        ' either side sets 1.
        If CDec(TxtMoneda4.Text) > 0 And Num > 0 Then
            TxtMoneda3.TextoSQL(Math.Round(Num / CDec(TxtMoneda4.Text), 0))
        Else
            TxtMoneda3.TextoSQL(1)
        End If
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Call Aceptar()
    End Sub

    ''' <summary>
    ''' No checks are made here; OK simply closes the dialog with whatever the fields hold.
    ''' </summary>
    Private Sub Aceptar()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
End Namespace
