' Drives the data-entry side of a sales form. Key handlers filter typed characters and move focus
' between fields on Enter and the arrow keys. Typed codes are resolved against database tables,
' and the internal key is stored in each control's Tag. Payment-condition and commission
' percentages are kept in shared fields, and descuentaPrecioNeto later applies them to every row
' of detVentas. Modal confirmation dialogs return their answer through the shared field sino.
' Every print path first requires a voucher number in TextBox1 and then resolves a printer name
' into nomImpresora.
Imports BD.Entidad
Imports BD.Datos
Imports Reportes
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled, reads "&amp;Grabar" and TxtMoneda27 holds text. The
    ''' entry is uppercased and the label is cleared before the lookup, so a failed lookup leaves
    ''' the label blank.
    ''' </summary>
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated

        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper()
                Label47.Text = ""
                If (TextBox29.Text <> "") Then
                    ' Validar_Tabla turns the typed NUMCLIENTE into the internal CODCLIENTE. Only
                    ' a positive key fills the label; otherwise the field is kept without any
                    ' message.
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, Principal.EmpCodigo)
                    If TextBox29.Tag > 0 Then
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(ISNULL(RTRIM(APELLIDO),'')+' '+ISNULL(RTRIM(NOMBRE),''))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, Principal.EmpCodigo)

                    End If
                Else
                    ' An empty field shows a message and pulls focus back, so the user cannot move
                    ' on with no client.
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub textbox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown

        ' Up goes back to TxtMoneda27 and Down moves on to TextBox18, matching the Enter path in
        ' the KeyPress handler below.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda27.Focus()

            Case Keys.Down
                TextBox18.Focus()

        End Select

    End Sub

    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)


        ' InStr returns 0 when the typed character is not in Principal.StringCadena. Such keys are
        ' zeroed so the final check marks them handled and they never reach the text.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then

            KeyAscii = 0


        Else

            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If


            ' Character 42 ('*') opens the client search instead of being typed.
            If KeyAscii = 42 Then
                buscar_tabla("CLIENTES", "LTRIM(ISNULL(RTRIM(APELLIDO),'')+' '+ISNULL(RTRIM(NOMBRE),''))", "CODCLIENTE", "NUMCLIENTE")
                ' buscar_tabla leaves its choice in Campo_clave_tablas. Zero means nothing was
                ' picked, so the number, Tag and name label are all cleared.
                If Campo_clave_tablas = 0 Then
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = Campo_clave_tablas
                    ' The visible number and the name are re-read from the chosen key, so Text,
                    ' Tag and label stay consistent.
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(ISNULL(RTRIM(APELLIDO),'')+' '+ISNULL(RTRIM(NOMBRE),''))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                End If

                ' Marked handled so the '*' itself is not inserted into the box.
                e.Handled = True


            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Recomputes precioventaneto for each row of detVentas. The gross price first loses porcen
    ''' percent. When the row has IVA and TextBox11 is 1, the tax is divided out. The porcenComision
    ''' percent is then taken off the result, rounding to canDecimales at each step. Example with
    ''' two decimals: gross 121, porcen 10, poriva 21, commission 5 gives 121-12.1=108.9, then
    ''' 108.9/1.21=90, then 90-4.5=85.5.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim cont As Integer
        Dim descuento, cantidad, precioVentaBruto, PrecioIva As Decimal


        ' The commission percentage comes from TxtMoneda27 through an implicit conversion; text
        ' that is not numeric, including an empty box, makes the conversion throw.
        porcenComision = TxtMoneda27.Text

        If detVentas.Rows.Count > 0 Then
            Dim poriva As Decimal
            Dim codEstadoProducto, codproducto As Long

            Dim sw As Boolean = True
            For cont = 0 To (detVentas.Rows.Count - 1)
                codproducto = detVentas.Rows(cont).Item("codproducto")
                codEstadoProducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, Principal.EmpCodigo)
                cantidad = detVentas.Rows(cont).Item("cantidad")
                precioVentaBruto = detVentas.Rows(cont).Item("precioventabruto")
                ' porcen is the payment-condition percentage loaded in TextBox24_Validated; at
                ' zero the gross price passes through unchanged.
                descuento = (precioVentaBruto * porcen) / 100
                descuento = Math.Round(descuento, canDecimales)
                detVentas.Rows(cont).Item("precioventaneto") = detVentas.Rows(cont).Item("precioventabruto") - descuento
                ' PrecioIva starts from the discounted net so the commission step below also works
                ' on rows where no tax is removed.
                PrecioIva = detVentas.Rows(cont).Item("precioventaneto")
                If detVentas.Rows(cont).Item("iva") > 0 Then
                    If TextBox11.Text = 1 Then
                        PrecioIva = detVentas.Rows(cont).Item("precioventaneto")
                        poriva = detVentas.Rows(cont).Item("poriva")
                        ' Dividing by (100+poriva)/100 strips a tax already included in the price;
                        ' at poriva 21 the divisor is 1.21.
                        PrecioIva = Math.Round((PrecioIva / ((100 + poriva) / 100)), canDecimales)
                        detVentas.Rows(cont).Item("precioventaneto") = PrecioIva

                    End If
                End If
                ' The commission is taken from the already discounted price, so the two
                ' percentages compound. With 10 and 5 on 121 and no tax removal, the result is
                ' 108.9-5.45=103.45, not 121 less 15 percent.
                descuento = (PrecioIva * porcenComision) / 100
                descuento = Math.Round(descuento, canDecimales)
                PrecioIva = PrecioIva - descuento
                ' This final write overwrites both earlier writes to precioventaneto for the row.
                detVentas.Rows(cont).Item("precioventaneto") = PrecioIva

            Next

        End If
    End Sub

    ''' <summary>
    ''' Repaints the form and keeps the two chosen colour names in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' Shows the modal prompt and returns the typed answer, trimmed and uppercased, through sino
    ''' for the caller to test after this returns.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim verMensaje2 As New frmMensajeImprimeDesc

        sino = ""
        verMensaje2.TextBox19.Focus()
        verMensaje2.ShowDialog()
        sino = verMensaje2.TextBox19.Text.Trim().ToUpper()

        verMensaje2.Dispose()
    End Sub

    ''' <summary>
    ''' Same pattern as the prompt above, with the texts of the insufficient-stock warning; the
    ''' caller reads the answer from sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim verMensaje2 As New frmMensajeSiNo
        sino = ""
        verMensaje2.TextBox19.Focus()
        verMensaje2.Text = "ADVERTENCIA"
        verMensaje2.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        verMensaje2.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        verMensaje2.ShowDialog()
        sino = verMensaje2.TextBox19.Text.Trim().ToUpper()

        verMensaje2.Dispose()
    End Sub
    ''' <summary>
    ''' Same answer pattern, with an orange accent, for a product already on the sale; the caller
    ''' reads sino to decide about bonus items.
    ''' </summary>
    Private Sub bonificacion()
        Dim verMensaje2 As New frmMensajeSiNo
        verMensaje2.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        verMensaje2.TextBox19.Focus()
        verMensaje2.Text = "ADVERTENCIA "
        verMensaje2.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        verMensaje2.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        verMensaje2.ShowDialog()
        sino = verMensaje2.TextBox19.Text.Trim().ToUpper()

        verMensaje2.Dispose()
    End Sub



    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves to TextBox7.
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        ' '*' opens the route search. Unlike the client field, a cancelled search (key 0) leaves
        ' the previous Tag, text and label untouched.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Resolves the typed price-list number to CODLISTA. On success it shows the description and
    ''' copies the key into listaprecio. On failure only a message is shown, and listaprecio keeps
    ''' its previous value.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated

        If Me.cmdGrabar.Enabled Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, Principal.EmpCodigo)

            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else


                Dim DescLista As String = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, Principal.EmpCodigo)

                Label39.Text = DescLista
                listaprecio = CLng(TextBox21.Tag)

            End If
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox23.Focus()
        End If
        ' The price-list search is offered only when the box is editable; Enter still moves on
        ' when it is read-only.
        If KeyAscii = 42 And Not TextBox21.ReadOnly Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            ' A cancelled search clears both Tag and Text, but Label39 keeps whatever it showed
            ' before.
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' An empty discount becomes 0 before the range check. Val reads only the leading number, so
    ''' "12/3" counts as 12 and passes the 0-100 test.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated

        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub

    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        ' Gaining focus calls MoverLinea with True; losing it calls it with False, and the same
        ' pairing is used for TxtMoneda30.
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Allowed keys are digits, '/', Backspace (8), Enter (13) and '*'; anything else is zeroed
        ' and swallowed below.
        Dim x = "0123456789/" & Chr(8) & Chr(13) & "*"
        If InStr(x, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Same key filter as TxtMoneda29; Enter also jumps to TxtMoneda4.
        Dim x = "0123456789/" & Chr(8) & Chr(13) & "*"
        If InStr(x, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown

        ' Left goes to TxtMoneda29, so the two percentage boxes are traversed as a pair.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda29.Focus()
        End Select

    End Sub

    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated

    End Sub

    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()

            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves on to TextBox9.
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        ' '*' searches the choferes table and fills Tag, number and Label41 only when a row was
        ' chosen.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        ' The payment-condition search also shows the PORCENTAJE column and is blocked when the
        ' box is read-only.
        If KeyAscii = 42 And Not TextBox24.ReadOnly Then
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas
                Label43.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()

            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Resolves the payment condition and loads its PORCENTAJE into porcen, which
    ''' descuentaPrecioNeto uses as the first discount. An unknown code shows a message and leaves
    ''' porcen at its previous value.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated

        If Me.cmdGrabar.Enabled Then

            TextBox24.Text = TextBox24.Text.ToUpper()
            Label43.Text = ""
            TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
            If TextBox24.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else

                Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
                porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)

            End If
        End If

    End Sub

    ''' <summary>
    ''' TextBox3_Validated is run first so TextBox3.Tag holds the current voucher type before the
    ''' printer lookup and the dispatch. A Tag matching neither RANGOCOMPROBANTE nor RANGOTICKET
    ''' prints nothing.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        'Siempre hay que grabar antes, ya que en los procesos de impresion de tickets se guarda su numerocomprobante para que no pueda 
        'imprimirse de nuevo
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            TextBox3_Validated(Me, Nothing)

            ' The column argument carries extra conditions for branch and voucher type, ending in
            ' "IP", so IpMaquina is compared as the last term. The printer is therefore the one
            ' set up for this machine, branch and voucher type.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC",
                                                     "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " &
                                                     TextBox3.Tag & " AND IP", IpMaquina, Principal.EmpCodigo)
            If TextBox3.Tag = RANGOCOMPROBANTE Then
                'elegi impresion de factura normal
                imprimirComprobante()

            ElseIf TextBox3.Tag = RANGOTICKET Then
                'elegi impresion de ticket
                Imprimir_Ticket()
            End If
        End If
    End Sub


    Private Sub consultaproductos()
        ' Opens the product finder with extra columns for the original code and the entry date.
        ' CONVERT style 103 shows that date as dd/mm/yyyy, with ISNULL turning missing values into
        ' empty text.
        MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)

    End Sub

    Private Sub ConsultaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub

    Private Sub ConsultaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub
    ''' <summary>
    ''' Shows the client form modally and disposes it. An OK result triggers nothing extra here.
    ''' </summary>
    Private Sub consultaClientes()
        Dim formSelec As New Cliente
        formSelec.ShowDialog()
        If formSelec.DialogResult = Windows.Forms.DialogResult.OK Then

        End If
        formSelec.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        consultaExtracto()
    End Sub

    ''' <summary>
    ''' Same modal show-and-dispose as consultaClientes; the dialog result is not used.
    ''' </summary>
    Private Sub consultaExtracto()
        Dim formSelec As New Cliente
        formSelec.ShowDialog()
        If formSelec.DialogResult = Windows.Forms.DialogResult.OK Then

        End If
        formSelec.Dispose()
    End Sub

    ''' <summary>
    ''' Function keys call the button handlers directly with Nothing as event args. F1 saves only
    ''' when cmdGrabar has a caption; F2 to F6 map to print, clients, order, draft and account
    ''' statement.
    ''' </summary>
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 And Me.cmdGrabar.Text <> "" Then
            cmdGrabar_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F2 Then
            cmdImprimir_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            ConsultaCli_Click(Me, Nothing)

        End If
        If e.KeyCode = Keys.F4 Then
            cmdPedido_Click(Me, Nothing)

        End If
        If e.KeyCode = Keys.F5 Then
            cmdImpBorrador_Click(Me, Nothing)

        End If
        If e.KeyCode = Keys.F6 Then
            Button1_Click(Me, Nothing)
        End If
    End Sub



    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Only digits, Enter and Backspace are accepted for the day count.
        Dim x = "0123456789" & Chr(13) & Chr(8)
        If InStr(x, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                TextBox22.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' The due date in TextBox22 is the date in TextBox5 plus the typed days; 30 days after a date
    ''' in TextBox5 lands 30 calendar days later. Zero or empty leaves TextBox22 unchanged, and text
    ''' in TextBox5 that is not a date makes CDate throw.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If
    End Sub


    Private Sub cmdPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPedido.Click
        ' The order can only be printed once the voucher has a number in TextBox1.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ImprimirPedido()
        End If
    End Sub

    ''' <summary>
    ''' Prints only after a Yes in the confirmation dialog. It looks up the PED voucher type, reads
    ''' the printer configured for it on this machine through sentdetpc.Ultimo, and then prints.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim formSelec As New frmMensaje
        formSelec.lblMensaje.Text = "Desea imprimir el Pedido"
        formSelec.ShowDialog()
        If formSelec.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' The name is reset first, so any failure below ends in the empty-printer message
            ' instead of a stale name.
            nomImpresora = ""
            Dim codCompRemito As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", Principal.EmpCodigo)
            If codCompRemito = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else

                Try


                    dr = sentdetpc.Ultimo(codCompRemito, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' When several rows are returned, the last one read supplies the printer.
                        While dr.Read()
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                        nomImpresora = ""
                        Mensaje(ex.Message)
                    Finally
                        ' The reader is closed even when reading fails; the outer Catch covers a
                        ' failure of Ultimo itself.
                        dr.Close()
                    End Try
                Catch ex As Exception
                    nomImpresora = ""
                    Mensaje(ex.Message)
                End Try


            End If

            ' An empty name covers a missing PED type, no configured row and any caught exception
            ' alike.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")

            Else
                ImpPedido(nomImpresora)
            End If

        End If
        formSelec.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the order report from informe.ImpPedido for the voucher in TextBox1 and sends it to
    ''' the given printer. PrintToPrinter(1, False, 0, 0) asks for one uncollated copy of all pages.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
            Exit Sub

        Else
            Mensaje("Imprimiendo comprobante")
            reporte = New impPedido
            reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Close()
            reporte.Dispose()

        End If
    End Sub

    Private Sub Ventas_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub

    ''' <summary>
    ''' The commission field cannot be negative and cannot exceed comision. Each check shows its own
    ''' message and pulls focus back, and empty text is first set to 0.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated

        If TxtMoneda30.Text = "" Then
            TxtMoneda30.Text = 0
        End If
        If Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un valor correcto")
            TxtMoneda30.Focus()
        End If
        If Val(TxtMoneda30.Text) > comision Then
            Mensaje("Este porcentaje no puede superar el máximo permitido")
            TxtMoneda30.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Drafts also require a saved voucher, since the report is fetched by the number in TextBox1.
    ''' </summary>
    Private Sub cmdImpBorrador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        'Siempre hay que grabar antes, ya que en los procesos de impresion de tickets se guarda su numerocomprobante para que no pueda 
        'imprimirse de nuevo
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            imprimirBorrador()
        End If
    End Sub

    ''' <summary>
    ''' Opens the draft in a maximized viewer that is not modal. Ver and reporte are shared fields
    ''' and are replaced on each call.
    ''' </summary>
    Private Sub imprimirBorrador()
        Ver = New VerInformes
        reporte = New infFacturaBorrador
        reporte.SetDataSource(informe.impFacturaBorrador(Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Sets promediocomision to the plain average of Porcencomi over all detail rows, rounded to
    ''' two decimals; 5, 10 and 12 give 27/3=9. With no rows the Decimal division by zero throws.
    ''' </summary>
    Private Sub CalculaPromedioComision()
        promediocomision = 0
        Dim Total As Decimal
        Total = 0
        For i As Integer = 1 To detVentas.Rows.Count
            Total = Total + detVentas.Rows(i - 1).Item("Porcencomi")
        Next
        promediocomision = Math.Round(Total / detVentas.Rows.Count, 2)

    End Sub

    ''' <summary>
    ''' Opens the account statement with TextBox2 as both the start and the end of the range, so it
    ''' covers just that one client. The form's validators are called first so its fields are
    ''' resolved before it is shown modally.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim extracto As New RangoExtractoCuentaParaClientes
        extracto.TextBox1.Text = TextBox2.Text
        extracto.TextBox2.Text = TextBox2.Text
        extracto.TextBox1_Validated(extracto, Nothing)
        extracto.TextBoX2_Validated(extracto, Nothing)
        extracto.ShowDialog()
        extracto.Dispose()
    End Sub


    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' F9 opens the product search through the same path as the ConsultaPro button.
        If e.KeyCode = Keys.F9 Then
            ConsultaPro_Click(sender, e)
        End If
    End Sub

End Class

End Namespace
