' Handles data entry, recalculation and printing on the debit form. Lookup fields resolve a typed
' number to a database key kept in the control's Tag, and pressing '*' opens a search dialog that
' reports its choice through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas fields. The payment-condition field stores its percentage in porcen,
' which descuentaPrecioNeto later applies to every detail row together with the percentage in
' TxtMoneda27. So TextBox24 should be validated, and TxtMoneda27 should hold a number, before
' prices are recalculated. The confirmation dialogs leave their answer in the shared sino field,
' and the print actions only run once TextBox1 holds a saved voucher number.
Imports System.Data.SqlClient
Imports Funcion
Imports System.Runtime.InteropServices ' para imprimir
Imports System.Text    ' para imprimir
Imports Reportes
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while saving is possible, the button caption is exactly "&amp;Grabar" and
    ''' TxtMoneda27 is filled in. It uppercases the number, resolves it to a client key scoped to
    ''' EmpCodigo and keeps that key in Tag. A key above zero shows the client's name. An unknown
    ''' number leaves the label blank without a message, while an empty box asks for the
    ''' professional and returns focus.
    ''' </summary>
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated

        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper
                Label47.Text = ""

                If TextBox29.Text <> "" Then
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)

                    If TextBox29.Tag > 0 Then
                        ' The SQL expression trims each part, joins them with a space and
                        ' left-trims the result, so 'PEREZ  ' and 'ANA ' become 'PEREZ ANA'.
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)

                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys move between neighbouring fields, so the user can navigate without the mouse.
    ''' </summary>
    Private Sub textbox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda27.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Characters missing from the shared StringCadena are rejected. Enter moves on to TextBox18,
    ''' and '*' opens the client search. A zero key from the search means nothing was chosen, so the
    ''' number, Tag and name are cleared. Otherwise the number and name are reloaded from the chosen
    ''' key.
    ''' </summary>
    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox18.Focus()
            End If
            If Keyascii = 42 Then
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = Campo_clave_tablas
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                ' Marking the key handled keeps the '*' out of the text box.
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds each detail row's net price in three steps, each rounded to canDecimales. First the
    ''' condition discount is taken off the gross price. Next the VAT is removed, when it applies.
    ''' Last the commission percentage is taken off. Example: gross 121 with porcen 10 gives 108.90;
    ''' with 21 percent VAT stripped that becomes 90.00; a 5 percent commission then leaves 85.50.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim DescPorcentaje, PrecioVentaBruto As Decimal
        Dim Descuento, DescuentoSucursal As Decimal
        Dim i As Int32
        Dim conStock As Boolean = True
        Dim codproducto As Long
        Dim porcenIva As Decimal
        Dim precioVenta As Decimal
        Dim codestado As Long
        Dim cantidad As Decimal
        ' CDec throws on empty or non-numeric text, so TxtMoneda27 must hold a number before this
        ' runs.
        porcenComision = CDec(TxtMoneda27.Text)
        If detVentas.Rows.Count > 0 Then
            For i = 0 To detVentas.Rows.Count - 1
                'actualizamos los precios
                codproducto = detVentas.Rows(i)("codproducto")
                codestado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo)
                cantidad = detVentas.Rows(i)("cantidad")
                PrecioVentaBruto = CDec(detVentas.Rows(i)("precioventabruto"))

                ' The discount is always computed from precioventabruto, so running this again
                ' rebuilds the net price instead of discounting an already discounted value.
                Descuento = PrecioVentaBruto * porcen / 100
                Descuento = Math.Round(Descuento, canDecimales)
                detVentas.Rows(i)("precioventaneto") = detVentas.Rows(i)("precioventabruto") - Descuento

                precioVenta = CDec(detVentas.Rows(i)("precioventaneto"))

                ' Only rows with VAT, and only when TextBox11 holds 1, have tax removed. Dividing
                ' by (100 + rate) / 100 strips the tax included in the price, so at 21 percent the
                ' divisor is 1.21.
                If detVentas.Rows(i)("iva") > 0 Then
                    If TextBox11.Text = 1 Then
                        precioVenta = CDec(detVentas.Rows(i)("precioventaneto"))
                        porcenIva = CDec(detVentas.Rows(i)("poriva"))
                        precioVenta = Math.Round(precioVenta / ((100 + porcenIva) / 100), canDecimales)
                        detVentas.Rows(i)("precioventaneto") = precioVenta
                    End If
                End If
                ' The commission is applied last, so it works on the price after the condition
                ' discount and after any VAT removal.
                Descuento = precioVenta * porcenComision / 100
                Descuento = Math.Round(Descuento, canDecimales)
                precioVenta = precioVenta - Descuento
                detVentas.Rows(i)("precioventaneto") = precioVenta
            Next

        End If
    End Sub
    ''' <summary>
    ''' Repaints the form and records the two gradient colours by name in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Shows the print-discount prompt modally and leaves its trimmed, uppercased answer in sino.
    ''' Because sino is cleared first, a dialog closed with an empty box leaves it as an empty
    ''' string.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim confirmacion As New frmMensajeImprimeDesc
        sino = ""
        confirmacion.TextBox19.Focus()
        confirmacion.ShowDialog()
        sino = confirmacion.TextBox19.Text.Trim.ToUpper
        confirmacion.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern as the print prompt, warning about insufficient stock and asking whether to
    ''' invoice anyway. The caller reads the answer from sino afterwards.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()

        Dim confirmacion As New frmMensajeSiNo()
        sino = ""
        confirmacion.TextBox19.Focus()
        confirmacion.Text = "ADVERTENCIA"
        confirmacion.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        confirmacion.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        confirmacion.ShowDialog()
        sino = confirmacion.TextBox19.Text.Trim.ToUpper
        confirmacion.Dispose()

    End Sub
    ''' <summary>
    ''' Asks whether bonus products should be added for a product already entered. The answer is
    ''' left in sino, using the same pattern as the other prompts.
    ''' </summary>
    Private Sub bonificacion()

        Dim confirmacion As New frmMensajeSiNo()
        confirmacion.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        confirmacion.TextBox19.Focus()
        confirmacion.Text = "ADVERTENCIA "
        confirmacion.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        confirmacion.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        confirmacion.ShowDialog()
        sino = confirmacion.TextBox19.Text.Trim.ToUpper
        confirmacion.Dispose()

    End Sub
    ''' <summary>
    ''' Enter moves to TextBox7 and '*' opens the route search. The field is only filled when the
    ''' search returns a non-zero key, so cancelling keeps the previous route.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If Keyascii = 13 Then
            TextBox7.Focus()
        End If

        If Keyascii = 42 Then 'asterisco = POR
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", _
                                "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then

                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas

                Label36.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Resolves the price-list number to its key. An unknown code shows a message and exits,
    ''' leaving listaprecio unchanged. A valid code shows the list description and copies the key
    ''' into listaprecio.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Dim codcliente As Long
        Dim desListaPrecio As String

        If Me.cmdGrabar.Enabled Then
            Label39.Text = ""

            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)

            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            Else
                desListaPrecio = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = desListaPrecio
                listaprecio = CLng(TextBox21.Tag)
            End If

        End If
    End Sub
    ''' <summary>
    ''' The '*' search only works while the field is editable. An empty search result clears both
    ''' the number and the Tag.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox23.Focus()
        End If
        If Keyascii = 42 And TextBox21.ReadOnly = False Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty box is set to 0 so the range check and later reads always see a number. Val reads
    ''' only the leading numeric part, so "15abc" counts as 15. Values outside 0 to 100 produce a
    ''' message and return focus, but the text is left unchanged.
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
                Me.TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Only digits, '/', backspace, Enter and '*' are accepted. A typed decimal point is therefore
    ''' rejected, and Enter moves to TxtMoneda30.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Dim StringCadena As Object = "0123456789/" & Chr(8) & vbCr & Chr(42)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TxtMoneda30.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub
    ''' <summary>
    ''' Delegates straight to Modificar.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    ''' <summary>
    ''' Uses the same character filter as TxtMoneda29, and Enter moves on to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Dim StringCadena As Object = "0123456789/" & Chr(8) & vbCr & Chr(42)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

            Case Keys.Left
                TxtMoneda29.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Resolves the driver number to its key and shows the driver's description. An unknown code
    ''' shows a message and puts focus back on the field.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Dim codcliente As Long
        Dim desCliente As String

        If Me.cmdGrabar.Enabled Then
            Label41.Text = ""

            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)

            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
            Else

                desCliente = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = desCliente

            End If

        End If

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
    ''' <summary>
    ''' Enter moves to TextBox9 and '*' opens the driver search, which reuses the route dialog
    ''' title. A zero key from the search leaves the field as it was.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If Keyascii = 13 Then
            TextBox9.Focus()
        End If


        If Keyascii = 42 Then 'asterisco = POR
            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", _
                                "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then

                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas

                Label41.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' The '*' search only works while the field is editable. It also shows the PORCENTAJE column,
    ''' so the user can see each condition's percentage before choosing.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If Keyascii = 13 Then
            TextBox2.Focus()
            TextBox4.Focus()
        End If

        If Keyascii = 42 And TextBox24.ReadOnly = False Then 'asterisco = POR
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", _
                                "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then

                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas

                Label43.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If Keyascii = 0 Then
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
    ''' Unlike the other lookups, this runs even when saving is disabled. A valid condition shows
    ''' its description and loads its percentage into porcen, the value descuentaPrecioNeto applies.
    ''' An unknown code exits early, so porcen keeps its previous value.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated

        TextBox24.Text = TextBox24.Text.ToUpper
        Label43.Text = ""

        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)

        If TextBox24.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            Exit Sub
        End If

        Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)

        porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)

    End Sub
    ''' <summary>
    ''' Printing needs a saved voucher number in TextBox1. TextBox3's validation runs first so its
    ''' state is current. A "TIK" voucher goes through Imprimir, and any other type through
    ''' ImprimirComprobante with 16 detail lines.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Dim e1 As System.EventArgs
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            TextBox3_Validated(Me, e1)
            If TextBox3.Text = "TIK" Then
                nombrereport = "impFacturaNuevoFormatoContinuo"
                Imprimir()
            Else
                nombrereport = "impFacturaNuevoFormatoContinuo"
                cantidadLineas = 16
                ImprimirComprobante()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the product search with extra columns for the original code and the entry date. ISNULL
    ''' turns missing values into empty text, and CONVERT style 103 formats the date as
    ''' day/month/year.
    ''' </summary>
    Private Sub consultaproductos()
        MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
            "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub
    Private Sub ConsultaPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub
    Private Sub ConsultaCli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub
    ''' <summary>
    ''' Shows the client window modally and disposes it. An OK result leads to no further action
    ''' here.
    ''' </summary>
    Private Sub consultaClientes()
        Dim VenConsultaCliente As New Cliente
        VenConsultaCliente.ShowDialog()
        If VenConsultaCliente.DialogResult = Windows.Forms.DialogResult.OK Then


        End If

        VenConsultaCliente.Dispose()
    End Sub
    Private Sub consultaExtracto()
        Dim VenConsultaCliente As New Cliente
        VenConsultaCliente.ShowDialog()
        If VenConsultaCliente.DialogResult = Windows.Forms.DialogResult.OK Then


        End If

        VenConsultaCliente.Dispose()
    End Sub
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub
    ''' <summary>
    ''' Only digits, Enter and backspace are accepted, so the days field can hold only a whole
    ''' number. Enter moves on to TextBox22.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim StringCadena As String
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        StringCadena = "0123456789" & vbCr & Chr(8)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox22.Focus()
        End If

        If Keyascii = 0 Then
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
    ''' Sets the due date to the date in TextBox5 plus the typed number of days; 30 days gives the
    ''' date a month or so later. A zero or empty value leaves TextBox22 unchanged, and CDate throws
    ''' if TextBox5 does not hold a valid date.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Like the other print buttons, this only proceeds once the voucher has a number.
    ''' </summary>
    Private Sub cmdPedido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPedido.Click


        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ImprimirPedido()
        End If
    End Sub
    ''' <summary>
    ''' After a Yes answer, finds the "PED" voucher type and reads the printer assigned to it for
    ''' this machine, company and branch. The Finally block always closes the reader. Any error
    ''' shows its message and clears the printer name, and printing only happens when a printer name
    ''' was found.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim codTipoComprobante As Long
        Dim confirmacion As New frmMensaje
        confirmacion.lblMensaje.Text = "Desea imprimir el Pedido"
        confirmacion.ShowDialog()
        If confirmacion.DialogResult = Windows.Forms.DialogResult.Yes Then

            codTipoComprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)
            nomImpresora = ""
            If codTipoComprobante = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else

                Try
                    dr = sentdetpc.Ultimo(codTipoComprobante, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' When several rows come back, the last one read decides the printer.
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    nomImpresora = ""
                    Mensaje(ex.Message)
                End Try
            End If

            ' nomImpresora is cleared before the lookup, so if no row was read it is empty.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(nomImpresora)
            End If
        End If
        confirmacion.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the order report for the voucher number in TextBox1 and sends it straight to the
    ''' given printer. PrintToPrinter(1, False, 0, 0) prints one uncollated copy of all pages.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
            Exit Sub
        End If
        Mensaje("Imprimiendo comprobante")
        reporte = New Reportes.impPedido
        reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        'Aqui se direcciona a la impresora.
        reporte.PrintOptions.PrinterName = nomImpresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub
    ''' <summary>
    ''' An empty box becomes 0. The value must be neither negative nor above the shared comision
    ''' limit. Each check shows its own message and returns focus without changing the text.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated

        If TxtMoneda30.Text = "" Then TxtMoneda30.Text = 0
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
    ''' The draft preview also needs a saved voucher number.
    ''' </summary>
    Private Sub cmdImpBorrador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            imprimirBorrador()
        End If
    End Sub
    ''' <summary>
    ''' Opens the draft invoice in a maximized viewer that does not block the form, with the group
    ''' tree hidden.
    ''' </summary>
    Private Sub imprimirBorrador()

        Ver = New VerInformes
        reporte = New Reportes.infFacturaBorrador
        reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Averages the Porcencomi column over all detail rows into promediocomision. Rows 5, 10 and 15
    ''' give 10. With no rows the value stays 0, which avoids dividing by zero.
    ''' </summary>
    Private Sub CalculaPromedioComision()
        Dim i As Integer
        Dim sumaPorcentaje As Decimal
        promediocomision = 0
        sumaPorcentaje = 0
        For i = 1 To detVentas.Rows.Count
            sumaPorcentaje = sumaPorcentaje + detVentas.Rows(i - 1)("Porcencomi")
        Next
        If detVentas.Rows.Count > 0 Then promediocomision = sumaPorcentaje / detVentas.Rows.Count
    End Sub
    ''' <summary>
    ''' Opens the account-statement range form with both bounds set to the client in TextBox2. Its
    ''' Validated handlers are called directly so the client details are resolved before the dialog
    ''' appears.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim rango As New RangoExtractoCuentaParaClientes
        rango.TextBox1.Text = TextBox2.Text
        rango.TextBox2.Text = TextBox2.Text
        rango.TextBox1_Validated(rango, Nothing)
        rango.TextBoX2_Validated(rango, Nothing)

        rango.ShowDialog()
        rango.Dispose()
    End Sub
    ''' <summary>
    ''' F9 opens the product search through the ConsultaPro click handler.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F9
                ConsultaPro_Click(sender, e)

        End Select
    End Sub
End Class
End Namespace
