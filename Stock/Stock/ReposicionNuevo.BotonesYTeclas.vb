' Loads exchange rates and decimal settings into the currency fields, connects the toolbar buttons
' to the form's record operations, and drives keyboard movement between the header and line
' fields. Enter moves focus forward and the Up and Down arrows move between neighbouring fields. A
' '*' key opens a MdBuscador lookup whose result sets a box's Tag to the key, its Text to the
' number and a label to the description. Grid line entry is requested by writing a command string
' into txtFocus and focusing it. The shared field manejavenc is set when a product is chosen and
' later steers arrow navigation around the product field.
Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' Reads the sale rates for the header currency (TextBox5.Tag) at date Fecha1 into TxtMoneda1
    ''' and TxtMoneda2. It does this by binding each box to the dataset just long enough to copy the
    ''' first row's value, then detaching the binding so the boxes hold plain text.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            ' Decimal places are set before any rate is written, so the copied values are shown
            ' with the right precision.
            DecimalMonedas()
            Dim ds As New DataSet

            'CARGA CONVERTIR MONEDAS DEL ENCABEZADO 
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)
            ' Old bindings are removed first, because a second binding on the same Text property
            ' would make Add throw.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))

            ' Clearing right after Add keeps the copied text but detaches the box from the
            ' dataset. Later edits then do not write back, and the next call can bind again.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' The copied text is passed back through TextoSQL, the same step
            ' CotizacionMonedaProducto uses for TxtMoneda15.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
            ' Any failure while querying or binding leaves both rate boxes empty, and the Finally
            ' block then reports it.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        Finally
            ' The message fires when either rate is missing, whether the dataset gave no value or
            ' the Catch cleared them.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same bind, copy and detach steps for the product currency in TextBox7.Tag, but
    ''' copies only the first rate into TxtMoneda15. With no Try here, errors reach the caller and
    ''' no missing-rate message is shown.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        'CARGA CONVERTIR MONEDAS DEL TOTAL GENERAL
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))


        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' The header rate boxes follow the company-wide DecimalPrincipal flag. The line amount fields
    ''' (TxtMoneda4, TxtMoneda6, txtPrecio) follow the DECIMALES column of the header currency, and
    ''' the quantity field always uses CANDECIMALESCANTIDAD.
    ''' </summary>
    Private Sub DecimalMonedas()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only the exact text "0" gives zero decimals, and any other returned text gives
        ' CANDECIMALESIMPORTE. The result is also kept in the shared Candecimales field.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub
    ''' <summary>
    ''' Applies the same rule as DecimalMonedas, written with the test reversed, to the product
    ''' currency in TextBox7.Tag. A value of "0" gives zero decimals for TxtMoneda15, TxtMoneda18
    ''' and TxtMoneda8, and anything else gives CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda8.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Each toolbar button only calls the form method of the same name without arguments, so any
    ''' change in behaviour belongs in those methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()

    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()

    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()

    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()

    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()

    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()

    End Sub


    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()

    End Sub
    ''' <summary>
    ''' Volcar2 is the hover image of Volcar1, so clicks arrive here. This requests a grid line by
    ''' the same path as pressing Enter in TxtMoneda3 or TxtMoneda4.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea" ' ingresar linea a la grilla
        txtFocus.Focus()
    End Sub
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()" ' ingresar linea a la grilla
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        'eliminar linea del detalle
        EliminarDetallePositivo()
    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()

    End Sub

    ''' <summary>
    ''' Moving the mouse over Volcar1 swaps in Volcar2, and leaving Volcar2 swaps back, so exactly
    ''' one of the pair is visible at a time.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    ''' <summary>
    ''' Same swap for the delete-line pair; only Borrar2 has a Click handler, so deletion works only
    ''' from the hover image.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Characters not found in StringCadena get KeyAscii set to 0 and are discarded at the end of
    ''' the handler. Enter and '*' are acted on only if StringCadena contains them. Enter skips
    ''' TextBox2 and goes straight to TextBox3.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = Asc("*") Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of zero from the lookup leaves Tag, Text and Label2 unchanged. The '*'
                ' itself is always swallowed.
                If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label2.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter and lookup as TextBox1, filling TextBox2 and Label3. Enter here also goes to
    ''' TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = Asc("*") Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label3.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' No StringCadena filter applies here, so any character is accepted. '*' searches
    ''' TIPOCOMPROBANTE, and Enter jumps to TextBox13.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox13.Focus()
        If KeyAscii = Asc("*") Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        ' KeyAscii is never reassigned in this handler, so this suppresses only a typed character
        ' whose code is 0.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then Fecha2.Focus()

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

    End Sub

    ''' <summary>
    ''' Enter in either rate box, and in TextBox9, moves focus to the product code box TextBox6.
    ''' </summary>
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
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The product lookup opens only while cmdGrabar is enabled. It is filtered to active products
    ''' of the company and adds columns for the original code and the entry date.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = Asc("*") Then
            If Me.cmdGrabar.Enabled = True Then
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                    TextBox6.Tag = MdBuscador.Campo_clave_tablas
                    TextBox6.Text = MdBuscador.Campo_numero_tablas
                    TextBox7.Text = MdBuscador.Campo_descripcion_tablas
                    ' After a pick, manejavenc is read by barcode (the number just placed in
                    ' TextBox6) with the extra active-product condition appended to the company
                    ' code.
                    manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
                End If
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            ' Enter re-reads manejavenc for a typed barcode, so the flag stays in step even
            ' without a lookup. Both branches focus TxtMoneda3, so the flag changes only arrow-key
            ' routes, not where Enter leads.
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            If manejavenc = 1 Then
                TxtMoneda3.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter in TxtMoneda3 or TxtMoneda4 requests the grid line directly.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea" ' ingresar linea a la grilla
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            txtFocus.Text = "linea" ' ingresar linea a la grilla
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter in the description box goes on to TxtMoneda3, the same target as Enter in TextBox6.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up goes to TextBox36 when the last product read had manejavenc = 1. The flag keeps its old
    ''' value until the next lookup or Enter in TextBox6, so a stale product can still steer this
    ''' route.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TxtMoneda4.Focus()
            Case Keys.Up    'Fecha para arriba 
                If manejavenc = 1 Then TextBox36.Focus() Else TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from TxtMoneda4 wraps back to the product code box, so line fields can be cycled with
    ''' arrows alone.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TextBox6.Focus()
            Case Keys.Up    'Fecha para arriba 
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down walks TextBox1, TextBox2, TextBox3, TextBox4, Fecha1 and Fecha2. Up walks back, and
    ''' from TextBox1 it wraps to TxtMoneda2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TextBox2.Focus()
            Case Keys.Up    'Fecha para arriba 
                TxtMoneda2.Focus()
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TextBox3.Focus()
            Case Keys.Up    'Fecha para arriba 
                TextBox1.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TextBox4.Focus()
            Case Keys.Up    'Fecha para arriba
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                Fecha1.Focus()
            Case Keys.Up    'Fecha para arriba
                TextBox3.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Header currency chain: Down goes to TxtMoneda1 then TxtMoneda2 then TextBox6, and Up returns
    ''' to Fecha1.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TxtMoneda1.Focus()
            Case Keys.Up    'Fecha para arriba
                Fecha1.Focus()
        End Select

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TextBox6.Focus()
            Case Keys.Up    'Fecha para arriba
                Fecha1.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Down mirrors the TxtMoneda3 rule: with manejavenc = 1 it goes to Fecha3, otherwise straight
    ''' to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up  'Fecha para arriba
                TextBox9.Focus()
            Case Keys.Down    'Fecha para abajo
                If manejavenc = 1 Then Fecha3.Focus() Else TxtMoneda3.Focus()
        End Select

    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TxtMoneda2.Focus()
            Case Keys.Up    'Fecha para arriba
                TextBox5.Focus()
        End Select

    End Sub
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TextBox6.Focus()
            Case Keys.Up    'Fecha para arriba
                TxtMoneda1.Focus()
        End Select

    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TxtMoneda3.Focus()
            Case Keys.Up    'Fecha para arriba
                TextBox6.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Down wraps to the product code box, and Up goes to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                TextBox6.Focus()
            Case Keys.Up    'Fecha para arriba
                TxtMoneda4.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Fecha1 links the TextBox4 chain to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down  'Fecha para abajo
                Fecha2.Focus()
            Case Keys.Up    'Fecha para arriba
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs after focus has left the box. The check receives cmdGrabar, the box and its label, and
    ''' whatever text it returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        ' The origin and destination branches must differ. For example, with TextBox1.Tag 3 and a
        ' destination also resolved to 3, the destination is cleared and refocused so another
        ' branch can be entered.
        If TextBox2.Tag = TextBox1.Tag Then
            Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen", WinPopup1)
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label3.Text = ""
            TextBox2.Focus()
        End If
    End Sub

End Class
End Namespace
