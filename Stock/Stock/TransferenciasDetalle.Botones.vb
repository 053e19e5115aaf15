' Handles the keyboard, mouse and button events of the transfer detail form. Toolbar clicks
' forward to the form's record routines, hover handlers swap pairs of images, and KeyPress/KeyDown
' handlers move focus through fixed field orders on Enter and the arrow keys. Typing an asterisk
' in several code boxes opens a table lookup, and the chosen key, number and description come back
' through the shared Campo_*_tablas values. The Validated handlers of the origin box (TextBox1)
' and the destination box (TextBox2) fill codSucursalPertenece and codSucursalPerteneceDestino.
' While cmdGrabar is enabled they also enforce the depot rules and can clear FlatCheckBox1 through
' the two shared production flags.
Imports BD.Datos
Imports Funcion.Funcion
Imports SentAjustesDetalle
Imports SentCiudades
Imports SentOrdenProduccion
Imports SentProduccion
Imports SentProduccionDerivados
Imports SentTratamiento
Imports SentIngresoDerivadosProductosTerminados
Imports SentOrdenProduccionDerivado
Imports SentTransferenciasCabecera
Imports SentTransferenciasDetalle

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets how many decimals TxtMoneda15 and TxtMoneda18 show, from the DECIMALES column of the
    ''' MONEDA row whose code is in TextBox7.Tag. The result is compared as the string "0". A
    ''' currency whose DECIMALES is 0 gives whole numbers, and any other value gives
    ''' CANDECIMALESIMPORTE decimals.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

    'funcion de botones de navegacion
#Region "Navegacion"

    ''' <summary>
    ''' Each toolbar handler in this region only forwards to one form routine, so the behaviour
    ''' lives in Nuevo, Grabar, Primero and the others.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ImprimirComprobante(False)
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

#End Region

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        ' Puts the command word "linea" in txtFocus and then moves focus there. Pressing Enter in
        ' TxtMoneda8 does the same two steps, so the button and the keyboard ask for the same
        ' action.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Nuevo2_Click(sender As Object, e As EventArgs)
        ' Uses the same txtFocus mechanism as Volcar2_Click, but with the text
        ' "agregarNuevoDetalle()".
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click

        Buscar()
    End Sub

    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        ' Volcar1 and Volcar2 form a hover pair: moving over Volcar1 shows Volcar2, and leaving
        ' Volcar2 shows Volcar1 again. Clicks are handled on Volcar2, the image that is visible
        ' while the pointer is over the button. The Borrar and Envase pairs below work the same
        ' way.
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(sender As Object, e As EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub VolcarEnvase1_MouseMove(sender As Object, e As MouseEventArgs) Handles VolcarEnvase1.MouseMove
        VolcarEnvase1.Visible = False
        VolcarEnvase2.Visible = True
    End Sub

    Private Sub VolcarEnvase2_MouseLeave(sender As Object, e As EventArgs) Handles VolcarEnvase2.MouseLeave
        VolcarEnvase1.Visible = True
        VolcarEnvase2.Visible = False
    End Sub

    Private Sub BorrarEnvase1_MouseMove(sender As Object, e As MouseEventArgs) Handles BorrarEnvase1.MouseMove
        BorrarEnvase1.Visible = False
        BorrarEnvase2.Visible = True
    End Sub

    Private Sub BorrarEnvase2_MouseLeave(sender As Object, e As EventArgs) Handles BorrarEnvase2.MouseLeave
        BorrarEnvase1.Visible = True
        BorrarEnvase2.Visible = False
    End Sub

    'descripcion de los key press
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Any character missing from StringCadena is rejected by setting KeyAscii to 0, which
        ' marks the key handled at the end. Enter (13) and asterisk (42) only reach their branches
        ' if StringCadena contains them.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                ' With Usunivel 1 the lookup lists every depot (TIPO = 1) of the company. Any
                ' other level lists only depots whose CODSUCURSALPERTENECE equals the current
                ' SucCodigo. TextBox1_Validated applies the same restriction.
                If Usunivel = 1 Then
                    Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Depósito", "TIPO = 1 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                Else
                    Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Depósito", "TIPO = 1 AND CODSUCURSALPERTENECE = " & SucCodigo & " AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                End If
                ' A zero Campo_clave_tablas means nothing was chosen, and the box keeps its
                ' previous code and description. e.Handled is set either way, so the asterisk
                ' itself never reaches the text.
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 42 Then
                ' Unlike the origin lookup, the destination lookup is not limited by user level or
                ' sucursal, so it offers any depot of the company.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "TIPO = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label3.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' TextBox3 has no StringCadena filter, so every character is accepted. Enter moves on to
        ' TextBox4, and an asterisk opens the comprobante type lookup.
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox14.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
    End Sub
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            ' The product lookup opens only while cmdGrabar is enabled. When the form is not
            ' editable, the asterisk is still swallowed but nothing happens. A chosen product puts
            ' its barcode number in TextBox6 and its description in TextBox7.
            If cmdGrabar.Enabled = True Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    TextBox7.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            ' Enter walks the detail entry order TextBox6 → TxtMoneda33 → TxtMoneda3 → TxtMoneda8.
            ' From there it hands off to txtFocus with "linea".
            TxtMoneda33.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda8.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' The last detail field ends the line the same way as clicking Volcar2.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The envase code box uses the same StringCadena filter as TextBox1 and TextBox2.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Pressing Enter with the box empty skips the amount fields and goes straight to
                ' cmdAceptarEnvase. With a code present, focus goes to TxtMoneda28.
                If TextBox19.Text = "" Then
                    cmdAceptarEnvase.Focus()
                Else
                    TxtMoneda28.Focus()

                End If
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("ENVASE", "DESENVASE", "CODENVASE", "NUMENVASE", "Buscar Envase", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                ' Unlike the other lookups, an empty choice here clears the code, tag and
                ' description. A cancelled search therefore leaves no envase selected.
                If Campo_clave_tablas = 0 Then
                    TextBox19.Tag = 0
                    TextBox19.Text = ""
                    Label39.Text = ""
                Else
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label39.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' The envase Enter order is TextBox19 → TxtMoneda28 → TxtMoneda30 → TxtMoneda7.
            TxtMoneda30.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda7.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda33.Focus()
            Case Keys.Down
                TxtMoneda8.Focus()
        End Select
    End Sub

    Private Sub txtmoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                ' Down on the last detail field wraps to TextBox6. The detail fields therefore
                ' cycle with the arrow keys instead of leaving the detail area.
                TextBox6.Focus()
        End Select
    End Sub

    'FUNCION PARA LA FLECHA PARA ARRIBA
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from the origin box jumps back to the last header amount, TxtMoneda2. Down
                ' follows the Enter order to TextBox10.
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' TextBox6 and TextBox7 point at each other with Up, so Up alternates between the
                ' product code and the description.
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda33.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda8.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        ' TextBox19 and TxtMoneda28 send both Up and Down to each other, so the arrow keys only
        ' toggle between these two fields.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda28.Focus()
            Case Keys.Down
                TxtMoneda28.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda28.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The generic code check always runs first, and its message goes to WinPopup1. The checks
        ' after it depend on the code and tag it leaves in TextBox1.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox1.Text <> "" Then
            ' Stores the parent sucursal of the chosen depot, falling back to the depot itself.
            ' Example: depot 12 with parent 3 gives 3, and a depot 5 with a null parent reads as 0
            ' and becomes 5. This is computed even when the form is not editable.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL",
                                                    "CODSUCURSAL", Val(TextBox1.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then
                codSucursalPertenece = TextBox1.Tag
            End If
        End If
        ' Every check below runs only while cmdGrabar is enabled, so browsing saved transfers
        ' never clears fields.
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox1.Text.Equals("") = False And TextBox2.Text.Equals("") = False Then
            ' When origin equals destination, the destination is the box that gets cleared, even
            ' though the origin was just edited. Focus then goes to TextBox2 so a new destination
            ' can be chosen.
            If TextBox2.Tag = TextBox1.Tag Then
                Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen", WinPopup1)
                TextBox2.Text = ""
                TextBox2.Tag = ""
                Label3.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' Only depots (TIPO 1) are valid origins. A branch code is rejected, and its text and
        ' description are cleared.
        If TextBox1.Text <> "" And funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo) <> 1 Then
            Mensaje("Código incorrecto. Se necesita depósito", WinPopup1)
            TextBox1.Text = ""
            Label2.Text = ""
            TextBox1.Focus()
            Exit Sub
        End If

        ' Users below level 1 may only send from depots whose CODSUCURSALPERTENECE equals the
        ' current SucCodigo. This matches the filter used by the asterisk lookup.
        If TextBox1.Text <> "" And funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL",
                                     TextBox1.Tag, EmpCodigo) <> SucCodigo And Not UsuNivel = 1 Then
            Mensaje("Este depósito no pertenece a esta sucursal.", WinPopup1)
            TextBox1.Text = ""
            Label2.Text = ""
            TextBox1.Focus()
            Exit Sub
        End If


        If TextBox1.Text <> "" Then
            ' The key-column argument carries an extra name condition, so a nonzero result means
            ' this depot's description contains GRANJA anywhere. The handler then asks for a lot
            ' and focuses TextBox10, but it does not exit, so the production check below still
            ' runs.
            Dim codSucursalGranja = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL",
                                                              "DESSUCURSAL LIKE '%GRANJA%' AND CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            If codSucursalGranja <> 0 Then
                Mensaje("Ingrese Lote", WinPopup1)
                TextBox10.Focus()
            End If
        End If


        If Not TextBox1.Text.Equals("") Then
            ' Looks for positive stock of the CODPOLLO product in this depot, and requires at
            ' least one PRODUCCIONPOLLO row for the same depot. The trailing "---" starts a T-SQL
            ' line comment, so any text placed after this condition in the query is ignored.
            Dim pProduccionProducto = funcion.Validar_Tabla("PS.CODSUCURSAL", "PRODUCTOSUCURSAL PS",
                                                     "PS.CODPRODUCTO = " & CODPOLLO & " AND PS.CANTIDAD > 0 AND PS.CODSUCURSAL = " & TextBox1.Tag & " AND " &
                                                     "(SELECT COUNT(*) FROM PRODUCCIONPOLLO PL WHERE PL.CODSUCURSAL = PS.CODSUCURSAL) > 0 ---", TextBox1.Tag, EmpCodigo)
            ' Without chicken stock, the origin clears actualizarProduccionProducto. FlatCheckBox1
            ' is unchecked only if the destination has already cleared
            ' actualizarProduccionBalanceado. Example: an origin with no stock plus a destination
            ' with an open production keeps the box checked. The box drops only when both flags
            ' are false.
            If pProduccionProducto = 0 Then
                If Not actualizarProduccionBalanceado Then
                    FlatCheckBox1.Checked = False
                    FlatCheckBox1.Text = "Sin Producción"
                End If
                actualizarProduccionProducto = False
            Else

            End If
        Else
        End If


    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Mirrors the origin handler: the generic check runs first, then the parent sucursal of
        ' the destination is stored in codSucursalPerteneceDestino. A null parent falls back to
        ' the destination's own code.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox2.Text <> "" Then
            codSucursalPerteneceDestino = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL",
                                                    "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            If codSucursalPerteneceDestino = 0 Then
                codSucursalPerteneceDestino = TextBox2.Tag
            End If
        End If

        ' The rules below run only while the form is editable, like those for the origin.
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox1.Text.Equals("") = False And TextBox2.Text.Equals("") = False Then
            If TextBox2.Tag = TextBox1.Tag Then
                Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen", WinPopup1)
                TextBox2.Text = ""
                TextBox2.Tag = ""
                Label3.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' The destination must also be a depot (TIPO 1). No sucursal ownership rule applies to it.
        If TextBox2.Text <> "" And funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo) <> 1 Then
            Mensaje("Código incorrecto. Se necesita depósito", WinPopup1)
            TextBox2.Text = ""
            Label3.Text = ""
            TextBox2.Focus()
            Exit Sub
        End If

        ' This check uses a prefix match, 'GRANJA%', and compares the string result with "0". Val
        ' makes an empty tag read as 0. For a granja destination, focus moves to TextBox9 and the
        ' handler exits, so the production check is skipped.
        Dim codSucursalGranja = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL",
                                                          "DESSUCURSAL LIKE 'GRANJA%' AND CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
        If codSucursalGranja <> "0" Then
            TextBox9.Focus()
            Exit Sub
        End If


        If Not TextBox2.Text.Equals("") Then
            ' A production counts only when it is still open (FECHAFIN is null) and has detail
            ' rows in PRODUCCIONPOLLODETALLE for the destination depot.
            Dim pProduccion = funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                              "P.FECHAFIN IS NULL AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo)
            ' Mirror of the origin rule: the destination clears actualizarProduccionBalanceado,
            ' and it unchecks FlatCheckBox1 only if the origin has already cleared
            ' actualizarProduccionProducto. Neither handler sets either flag back to true.
            If pProduccion = 0 Then
                If Not actualizarProduccionProducto Then
                    FlatCheckBox1.Checked = False
                    FlatCheckBox1.Text = "Sin Producción"
                End If
                actualizarProduccionBalanceado = False
            Else

            End If

        Else
        End If

    End Sub

End Class
End Namespace
