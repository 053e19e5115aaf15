' Part of the sales-entry form. It loads a saved quote into the header fields, reduces detail-line
' prices by the discount and commission percentages, runs yes/no confirmation dialogs, updates a
' customer's tax ID or identity number, and handles arrow-key and lookup navigation between header
' boxes. Each confirmation dialog clears the form-level sino, shows a modal message form, and
' leaves the trimmed, upper-cased answer in sino for the caller to test. Form fields such as
' porcen, CONSULTADESC, detVentas, dtMoverVentas and IMPDESC carry state between these routines
' and the rest of the form. Option Compare Text makes string comparisons here ignore case, so "si"
' matches "SI".
Option Compare Text

Namespace stock
Partial Public Class VentaUnif2022 : Inherits Form

    ''' <summary>
    ''' Fetches the quote identified by TxtCodPresupuesto.Tag and the company code, then copies only
    ''' the first returned row into the customer, currency, seller, rate, total and discount
    ''' controls. When the query returns no rows, no control is touched.
    ''' </summary>
    Private Sub AsignarDataBindsPresupuesto(ByVal parametro_busqueda As Long)
        Dim objPresupuestoventa As New SentPresupuestoVenta.PresupuestoVenta
        dtMoverVentas.Clear()
        dtMoverVentas = objPresupuestoventa.DTRecorrerDescripcion(CLng(TxtCodPresupuesto.Tag), EmpCodigo)
        If dtMoverVentas.Rows.Count > 0 Then
            TxtCliente.Text = (dtMoverVentas.Rows(0).Item("NUMCLIENTE"))
            TxtCliente.Tag = (dtMoverVentas.Rows(0).Item("CODCLIENTE"))
            LblCliente.Text = (dtMoverVentas.Rows(0).Item("NOMBRECLIENTE"))
            TxtMonedaPrincipal.Text = (dtMoverVentas.Rows(0).Item("NUMMONEDA"))
            TxtMonedaPrincipal.Tag = (dtMoverVentas.Rows(0).Item("CODMONEDA"))
            LblMonedaPrincipal.Text = (dtMoverVentas.Rows(0).Item("DESMONEDA"))
            ' Runs right after the currency fields are filled and before the rate and amount boxes
            ' are reprocessed with TextoSQL further down.
            DecimalMoneda()
            DecimalCotizacion()
            TxtVendedor.Text = (dtMoverVentas.Rows(0).Item("NUMVENDEDOR"))
            TxtVendedor.Tag = (dtMoverVentas.Rows(0).Item("CODVENDEDOR"))
            LblVendedor.Text = (dtMoverVentas.Rows(0).Item("DESVENDEDOR"))
            ' A temporary money box set to 2 decimals formats the CONSULTA column. A non-zero
            ' result is put in front of the seller name as "value-name" and kept in CONSULTADESC.
            ' Zero leaves the label and CONSULTADESC unchanged.
            Dim cajita As New TxtMoneda.TxtMoneda
            cajita.TxtMonedaDecimales = CStr(2)
            cajita.TextoSQL(dtMoverVentas.Rows(0).Item("CONSULTA"))
            If CDbl(cajita.Text) <> 0 Then
                LblVendedor.Text = cajita.Text + "-" + dtMoverVentas.Rows(0).Item("DESVENDEDOR")
                CONSULTADESC = CDec(cajita.Text)
            End If
            TxtCotizacion1.Text = dtMoverVentas.Rows(0).Item("COTIZACION1")
            TxtCotizacion2.Text = dtMoverVentas.Rows(0).Item("COTIZACION2")
            ' A regular sale copies the four quote totals into separate boxes. An advance sale
            ' keeps only their combined amount, exempt + taxed - discount + VAT, adjusted to
            ' canDecimales. For example, 1000 + 500 - 100 + 50 gives 1450.
            If VentaAnticipo = False Then
                'ESTADO ANTICIPO
                TxtSubTotalExenta.Text = dtMoverVentas.Rows(0).Item("TOTALEXENTA")
                TxtSubTotalGravada.Text = dtMoverVentas.Rows(0).Item("TOTALGRAVADA")
                TxtTotalDescuento.Text = dtMoverVentas.Rows(0).Item("TOTALDESCUENTO")
                TxtTotalIva.Text = dtMoverVentas.Rows(0).Item("TOTALIVA")
            Else
                TxtTotalPresupuestos.Text = AjusteDecimalesString(CDec((dtMoverVentas.Rows(0).Item("TOTALEXENTA") + dtMoverVentas.Rows(0).Item("TOTALGRAVADA") - dtMoverVentas.Rows(0).Item("TOTALDESCUENTO")) + dtMoverVentas.Rows(0).Item("TOTALIVA")), canDecimales)
            End If
            'TIPO DE VENTA
            TxtTipoventa.Text = dtMoverVentas.Rows(0).Item("TIPOVENTA")
            TxtDescuento.Text = dtMoverVentas.Rows(0).Item("PORCENTAJEDESCUENTO")
            ' The payment condition comes from the customer record, matched by the customer number
            ' just loaded, not from the quote row.
            TxtCondicionPago.Text = Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo, True)
            ' Once every value is placed, each amount box runs its current text back through
            ' TextoSQL.
            TxtCotizacion1.TextoSQL(TxtCotizacion1.Text)
            TxtCotizacion2.TextoSQL(TxtCotizacion2.Text)
            TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
            TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
            TxtTotal.TextoSQL(TxtTotal.Text)
            TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
            TxtTotalIva.TextoSQL(TxtTotalIva.Text)
            TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)
            TxtDescuento.TextoSQL(TxtDescuento.Text)
            If CALCIVA = 1 Then
                IvaPredeterminado()
            End If
            Saldocliente()
            ' An empty discount becomes 0 so that CDec below does not throw. porcen then holds the
            ' percentage that DescuentaPrecioNeto applies to every detail line.
            If TxtDescuento.Text.Length = 0 Then
                TxtDescuento.Text = 0
            End If
            porcen = CDec(TxtDescuento.Text)
        End If

    End Sub
    ''' <summary>
    ''' Reads a day interval from the modal frmVencimiento before disposing it. Val turns
    ''' non-numeric input into 0. The routine then resets the installment count to zero and sets the
    ''' due date to the sale date plus that many days, so 30 gives a date 30 days after
    ''' TxtFechaVenta.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim f As New frmVencimiento
        f.TextBox19.Focus()
        f.ShowDialog()
        frecuencia = Val(f.TextBox19.Text)
        f.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TxtFechaVenta.Text).AddDays(frecuencia)

    End Sub

    Private Sub TxtMoneda27_Validated(sender As Object, e As EventArgs) Handles TxtComisionProfesional.Validated

    End Sub

    Private Sub TxtMoneda27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtComisionProfesional.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        ' Enter (13) moves focus on to the professional code box.
        If key = 13 Then
            TxtProfesional.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda27_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtComisionProfesional.KeyDown
        ' Up and Down arrows move between the neighbouring header boxes.
        Select Case e.KeyCode
            Case Keys.Up
                TxtDirEnvio.Focus()
            Case Keys.Down
                TxtProfesional.Focus()
        End Select
    End Sub

    Private Sub Textbox29_TextChanged(sender As Object, e As EventArgs) Handles TxtProfesional.TextChanged

    End Sub

    Private Sub Textbox29_Validated(sender As Object, e As EventArgs) Handles TxtProfesional.Validated
        ' Acts only while saving is enabled, the button is in "&Grabar" mode and a commission has
        ' been typed. The code is upper-cased and looked up as a customer number. A tag greater
        ' than zero fills the label with "surname, name", and a blank code shows a warning and
        ' keeps focus here.
        If CmdGrabar.Enabled = True Then
            'TRABAJO EXCLUSIVO PARA EL LABORATORIO DEL CLIENTE ID 2744
            If CmdGrabar.Text = "&Grabar" And TxtComisionProfesional.Text.Length > 0 Then
                TxtProfesional.Text = TxtProfesional.Text.ToUpper
                LblProfesional.Text = ""
                If TxtProfesional.Text <> "" Then
                    TxtProfesional.Tag = Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TxtProfesional.Text, EmpCodigo, True)
                    If TxtProfesional.Tag > 0 Then
                        LblProfesional.Text = Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TxtProfesional.Text, EmpCodigo, True)

                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TxtProfesional.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Textbox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtProfesional.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TxtDirEnvio.Focus()
        End Select
    End Sub

    Private Sub Textbox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtProfesional.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        ' Any character missing from StringCadena is swallowed: InStr returns 0, key becomes 0 and
        ' the event is marked handled.
        If InStr(StringCadena, Chr(key)) = False Then
            key = 0
        Else
            If key = 13 Then
                TxtDirEnvio.Focus()
            End If
            ' '*' (42) opens the customer search. A non-zero key left in Campo_clave_tablas fills
            ' the code, tag and label, and the '*' itself is never typed.
            If key = 42 Then
                Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtProfesional.Tag = Campo_clave_tablas
                    TxtProfesional.Text = Campo_numero_tablas
                    LblProfesional.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtObra.KeyDown
        ' Up returns to the customer box and Down goes on to the seller box.
        Select Case e.KeyCode
            Case Keys.Up
                TxtCliente.Focus()
            Case Keys.Down
                TxtVendedor.Focus()
        End Select
    End Sub

    Private Sub TextBox26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtObra.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = 13 Then
            TxtVendedor.Focus()
        End If
        ' '*' searches only the works whose CODCLIENTE equals the current customer's tag. A result
        ' is applied only when the returned key is not "0", and the keystroke is always swallowed.
        If key = 42 Then
            Buscar_Tabla_Ultimo("OBRA", "DESOBRA", "CODOBRA", "NUMOBRA", "Buscar Obra de Cliente", "CODCLIENTE = " & TxtCliente.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TxtObra.Tag = Val(Campo_clave_tablas)
                TxtObra.Text = Campo_numero_tablas
                LblObra.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_Click(sender As Object, e As EventArgs) Handles TxtDescuento.Click

    End Sub
    ''' <summary>
    ''' For every detail row, recomputes precioventaneto from precioventabruto in three rounded
    ''' steps: discount by porcen, strip VAT for taxed rows when the sale type is 1, then subtract
    ''' the professional commission. With canDecimales 0, gross 1100, porcen 10, VAT 10% and
    ''' commission 5, the steps give 1100 - 110 = 990, then 990 / 1.1 = 900, then 900 - 45 = 855.
    ''' </summary>
    Private Sub DescuentaPrecioNeto()
        Dim j As Int32
        Dim ajuste As Decimal
        Dim PrecioNeto As Decimal
        Dim cant As Decimal
        Dim idProducto As Long
        Dim idEstado As Long
        Dim ivaPorcentaje As Decimal
        Dim precBruto As Decimal
        ' The commission box must hold a number, because CDec throws on empty or non-numeric text.
        porcencomision = CDec(TxtComisionProfesional.Text)
        If detVentas.Rows.Count > 0 Then
            For j = 0 To detVentas.Rows.Count - 1
                idProducto = detVentas.Rows(j).Item("codproducto")
                idEstado = Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", idProducto, EmpCodigo, True)
                cant = detVentas.Rows(j).Item("cantidad")
                precBruto = detVentas.Rows(j).Item("precioventabruto")
                ' Each adjustment is rounded to canDecimales before it is subtracted, so the row
                ' keeps amounts in the currency's precision.
                ajuste = (precBruto * porcen / 100)
                ajuste = Math.Round(ajuste, canDecimales)
                detVentas.Rows(j).Item("precioventaneto") = detVentas.Rows(j).Item("precioventabruto") - ajuste
                PrecioNeto = detVentas.Rows(j).Item("precioventaneto")
                ' VAT is removed only from taxed rows (iva > 0) when the sale type is 1. Other
                ' rows keep the discounted price as their base.
                If detVentas.Rows(j).Item("iva") > 0 Then
                    If TxtTipoventa.Text = 1 Then
                        PrecioNeto = detVentas.Rows(j).Item("precioventaneto")
                        ivaPorcentaje = detVentas.Rows(j).Item("poriva")
                        PrecioNeto = PrecioNeto / ((100 + ivaPorcentaje) / 100)
                        PrecioNeto = Math.Round(PrecioNeto, canDecimales)
                        detVentas.Rows(j).Item("precioventaneto") = PrecioNeto
                    End If
                End If
                'Porcentaje Profesional
                ajuste = (PrecioNeto * porcencomision / 100)
                ajuste = Math.Round(ajuste, canDecimales)
                PrecioNeto = PrecioNeto - ajuste
                detVentas.Rows(j).Item("precioventaneto") = PrecioNeto
            Next
        End If
    End Sub

    ''' <summary>
    ''' IMPDESC becomes 1 only for an answer of "SI". Any other text, including an empty answer,
    ''' sets it to 0.
    ''' </summary>
    Private Sub ConfirmarImpresiondescuento()


        Dim f As New frmMensajeImprimeDesc
        sino = ""
        f.TextBox19.Focus()
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        If sino = "SI" Then
            IMPDESC = 1
        Else
            IMPDESC = 0
        End If
        f.Dispose()

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TxtCliente.TextChanged

    End Sub

    ''' <summary>
    ''' Sets the principal currency to number "GS" and looks up its internal code and description.
    ''' codmoneda is assigned before the decimal and rate routines run. Any exception blanks the
    ''' currency boxes and sets the tag to 0.
    ''' </summary>
    Private Sub MonedaPredeterminadaGS()
        Try

            TxtMonedaPrincipal.Text = "GS"
            TxtMonedaPrincipal.Tag = Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, EmpCodigo, True)
            LblMonedaPrincipal.Text = Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, EmpCodigo, True)
            codmoneda = TxtMonedaPrincipal.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TxtMonedaPrincipal.Tag = 0
            TxtMonedaPrincipal.Text = ""
            LblMonedaPrincipal.Text = ""
        Finally

        End Try
    End Sub

    Private Sub ConfirmarCliente()
        ' Asks whether to invoice a customer that has neither tax ID nor identity number; the
        ' answer is left in sino.
        Dim f1 As New frmMensajeSiNo
        sino = ""
        f1.TextBox19.Focus()
        f1.Text = "ADVERTENCIA "
        f1.Label35.Text = "ESTE CLIENTE NO REGISTRA EL RUC NI CEDULA "
        f1.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        f1.ShowDialog()
        sino = f1.TextBox19.Text.Trim.ToUpper
        f1.Dispose()
    End Sub


    ''' <summary>
    ''' Prompts for a new tax ID, prefilled with the current ruc. A blank answer switches to asking
    ''' for the identity number instead. Each path checks the input before calling ActualizaRucCI,
    ''' and any rejected input or failed update returns focus to the customer box.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        ' Characters refused in a tax ID: punctuation, symbols, unaccented and accented letters,
        ' plus '@', '*', backspace, Enter and space. Digits and the hyphen are not listed.
        Dim z As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "@" & ChrW(42) & ChrW(8) & ChrW(13) & ChrW(32)
        Dim nuevoRuc As String = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        nuevoRuc = nuevoRuc.Trim
        Dim z1 As String = nuevoRuc.ToUpper
        If z1 = "" Then
            Mensaje("El Ruc no fue actualizado")
            Dim nuevoCI As String = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
            ' A blank identity number skips these checks and is still sent to ActualizaRucCI as an
            ' empty value.
            If nuevoCI.Trim <> "" Then
                If nuevoCI.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")
                    TxtCliente.Focus()
                    Exit Function
                End If
                If Not IsNumeric(nuevoCI) Then
                    Mensaje("N° de C.I. no válido, solo debe ingresar números")
                    TxtCliente.Focus()
                    Exit Function
                End If
            End If
            ' The fourth argument selects what is stored. Here 1 goes with an identity number and
            ' an empty tax ID; the tax ID branch below passes 0.
            If sentVentas.ActualizaRucCI(Val(TxtCliente.Tag), "", nuevoCI.Trim, 1, EmpCodigo) Then
                Mensaje("CI actualizado")
            Else
                Mensaje("CI no fue actualizado")
                TxtCliente.Focus()
                Exit Function
            End If
        ElseIf z1 <> "" Then
            'ChrW(13) es enter
            If nuevoRuc.Length > 20 Then
                Mensaje("La cantidad de digitos ingresados supera al limite")
                TxtCliente.Focus()
                Exit Function
            End If
            ' The tax ID must contain a hyphen. "80012345-6" passes this check, while "800123456"
            ' is rejected.
            If nuevoRuc.LastIndexOf("-") < 0 Then
                Mensaje("El formato ingresado es incorrecto")
                TxtCliente.Focus()
                Exit Function
            End If
            Dim longcadena = nuevoRuc.Trim.Length
            Dim i As Integer
            For i = 0 To longcadena - 1
                Dim cl As String = nuevoRuc.Substring(i, 1)
                ' InStr with CompareMethod.Text matches letters in either case against the refused
                ' list.
                If InStr(z, cl, CompareMethod.Text) <> 0 Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TxtCliente.Focus()
                    Exit Function
                End If
            Next
            If sentVentas.ActualizaRucCI(Val(TxtCliente.Tag), nuevoRuc.Trim, "", 0, EmpCodigo) Then
                Mensaje("Ruc actualizado")
            Else
                Mensaje("El Ruc no fue actualizado")
                TxtCliente.Focus()
                Exit Function
            End If
        End If

        ' Both values are re-read from the customer record after an update. When both come back
        ' empty, the form refuses to invoice this customer and returns focus to the customer box.
        ruc = Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo, True)
        cedula = Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo, True)
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TxtCliente.Focus()
            Exit Function
        Else
        End If
    End Function

    Private Sub ConfirmarCierreCaja()
        ' Asks whether to go on even though the cash register is already closed; the answer is
        ' left in sino.
        Dim f1 As New frmMensajeSiNo
        sino = ""
        f1.TextBox19.Focus()
        f1.Text = "ADVERTENCIA "
        f1.Label35.Text = "ESTA CAJA YA FUE CERRADA "
        f1.Label1.Text = "DESEA CONTINUAR DE TODOS MODOS? "
        f1.ShowDialog()
        sino = f1.TextBox19.Text.Trim.ToUpper
        f1.Dispose()
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Sends the electronic document for the current sale code and the branch stored in
        ' TxtSucursal.Tag.
        Me.EnviarComprobanteElectronico(TxtCodventa.Text, TxtSucursal.Tag)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Cancelling discards the pending table held in Panel3.Tag, and focus returns to the
        ' product box only while saving is enabled.
        Panel3.Tag = Nothing
        Panel3.Visible = False
        If CmdGrabar.Enabled = True Then
            TxtProducto.Focus()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Panel3.Visible = False
        ' Accepting makes the table held in Panel3.Tag the current dtPresupuestos, without
        ' clearing the tag.
        dtPresupuestos = Panel3.Tag
        TxtProducto.Focus()
    End Sub

    Private Sub ConfirmarVentaMercaderiaSinStock23(ByVal PRODUCTO As String)

        Dim f1 As New frmMensajeSiNo
        sino = ""
        f1.TextBox19.Focus()
        f1.Text = "ADVERTENCIA "
        ' The product text is embedded in the warning, and the answer is left in sino.
        f1.Label35.Text = "EL PRODUCTO " & PRODUCTO & " NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL "
        f1.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        f1.ShowDialog()
        sino = f1.TextBox19.Text.Trim.ToUpper
        f1.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the stock form modally, passing the product code through the form's Tag.
    ''' </summary>
    Public Function Verexistencias(ByVal codigo_producto As Long)
        Dim f1 As New existencias
        f1.Tag = codigo_producto
        f1.ShowDialog()
        f1.Dispose()

    End Function

    Private Sub TextBox30_Validated(sender As Object, e As EventArgs) Handles TxtCondicionPago.Validated
        ' Skipped entirely when the payment mode of the condition in TxtCondicionVenta.Tag is "1",
        ' which marks cash. Otherwise, in "&Grabar" mode, the code must match a collection form
        ' flagged CAJA = 1. A result of 0 shows an error and keeps focus here.
        If CmdGrabar.Enabled = True Then
            Dim tipocondicion As String = Descripcion_Tabla("MODALIDADPAGO", "CONDICIONPAGO", "CODCONDICION", TxtCondicionVenta.Tag, EmpCodigo, True)
            If tipocondicion = "1" Then    'Si tipocondicion es 1=CONTADO
                Exit Sub
            End If
            If CmdGrabar.Text = "&Grabar" Then
                TxtCondicionPago.Text = TxtCondicionPago.Text.ToUpper
                LblCondicionPago.Text = ""
                TxtCondicionPago.Tag = Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "CAJA = 1 AND NUMFORCOBRO", TxtCondicionPago.Text, EmpCodigo, True)
                If TxtCondicionPago.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TxtCondicionPago.Focus()
                Else
                    LblCondicionPago.Text = Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", TxtCondicionPago.Text, EmpCodigo, True)
                End If
            End If
        End If
    End Sub

    Private Sub LinkLblFacturaDE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLblFacturaDE.LinkClicked
        ' Opens the electronic-document details for the current sale code, but only when a sale
        ' code is present.
        If Me.TxtCodventa.Text <> "" Then
            Dim DE As New FacturacionElectronica.DatosComprobanteDE(Val(Me.TxtCodventa.Text.Trim), FacturacionElectronica.VentaDE.getDatosTabla(), UsuCodigo, CShort(EmpCodigo), NumSistemas)
            DE.ShowDialog()
            DE.Dispose()
        End If
    End Sub

    Private Sub TxtTipoComprobante_TextChanged(sender As Object, e As EventArgs) Handles TxtTipoComprobante.TextChanged

    End Sub

    Private Sub Mensajecheque()

        Dim f1 As New frmMensajeSiNo
        ' The three warning dialogs that follow share the same orange accent and leave their
        ' answer in sino.
        f1.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        f1.TextBox19.Focus()
        f1.Text = "ADVERTENCIA "
        f1.Label35.Text = "EL CLIENTE POSEE CHEQUES RECHAZADOS "
        f1.Label1.Text = "¿DESEA CONTINUAR? "
        f1.ShowDialog()
        sino = f1.TextBox19.Text.Trim.ToUpper
        f1.Dispose()

    End Sub

    Private Sub MensajechequeND()

        Dim f1 As New frmMensajeSiNo
        f1.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        f1.TextBox19.Focus()
        f1.Text = "ADVERTENCIA "
        f1.Label35.Text = "EL CLIENTE POSEE CHEQUES NO DEPOSITADOS "
        f1.Label1.Text = "¿DESEA CONTINUAR? "
        f1.ShowDialog()
        sino = f1.TextBox19.Text.Trim.ToUpper
        f1.Dispose()

    End Sub

    Private Sub Mensajecosto()

        Dim f1 As New frmMensajeSiNo
        f1.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        f1.TextBox19.Focus()
        f1.Text = "ADVERTENCIA "
        f1.Label35.Text = "EL PRECIO DE VENTA ES MENOR AL COSTO DEL PRODUCTO "
        f1.Label1.Text = "¿DESEA CONTINUAR? "
        f1.ShowDialog()
        sino = f1.TextBox19.Text.Trim.ToUpper
        f1.Dispose()

    End Sub

    Private Sub CmdImprimir_Click(sender As Object, e As EventArgs) Handles CmdImprimir.Click
        ModuloCodigo = "ReimprimirFactura"
        ' Reprinting requires the "ReimprimirFactura" permission, and Entrar_OpciondeMenu
        ' returning 0 denies it. The sale must also have a code: an empty code and one that Val
        ' turns into 0 are both rejected.
        If Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado... Usted no puede reimprimir comuniquese con el administrador!!!", vbCritical + vbOKOnly, "Control de Acceso")
            Exit Sub
        End If
        If Me.TxtCodventa.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", vbCritical + vbOKOnly, "Control de Acceso")
            Exit Sub
        End If


        If Val(TxtCodventa.Text) = 0 Then
            Mensaje("No se ha seleccionado una venta para imprimir")
            Exit Sub
        Else
            ' The TextBox3 validation handler runs with Nothing for sender and e before printing,
            ' so that handler must not depend on its arguments.
            Call TextBox3_Validated(Nothing, Nothing)
            ImprimirComprobante2(True)
        End If
    End Sub
End Class
End Namespace
