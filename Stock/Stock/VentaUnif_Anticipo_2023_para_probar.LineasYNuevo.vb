' Handles entry of sale detail lines and the start of a new or modified sale, including the checks
' that an advance-payment sale stays within its budgets. A hidden text box, TxtFocus, acts as a
' state marker. When it gains focus, its text decides whether AgregarDetalle validates and binds
' the current line, AgregarNuevoDetalle starts another, or focus just returns to the product
' field. Nuevo resets the form and sets that marker, and the dollar currency helper closes the
' form when today has no exchange rate. Option Compare Text makes every string comparison here
' case-insensitive, including the marker checks.
Option Compare Text

Imports BD
Imports Funcion
Imports System.Data.OleDb

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the detail fields, applies the advance-payment limits, then rebuilds and rebinds
    ''' the detail grid; each failed check shows a message, moves focus and leaves without touching
    ''' the grid.
    ''' </summary>
    Public Sub AgregarDetalle()
        If TxtProducto.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TxtProducto.Focus()
            Exit Sub
        End If

        ' Empty quantity and price are written back as 0, so the CDbl checks below reject them
        ' with a message instead of failing on an empty string.
        If TxtCantidad.Text = "" Then
            TxtCantidad.Text = CStr(0)
        End If

        If TxtProductoPrecio.Text = "" Then
            TxtProductoPrecio.Text = CStr(0)
        End If


        If CDbl(TxtCantidad.Text) = 0 Then
            Mensaje("Ingrese la cantidad")
            ' "nolimpia" makes TxtFocus_GotFocus stop after this call instead of going on to a new
            ' line.
            TxtFocus.Text = "nolimpia"
            TxtCantidad.Focus()
            Exit Sub
        End If

        If CDbl(TxtProductoPrecio.Text) = 0 Then
            Mensaje("Ingrese el Precio de venta")
            TxtFocus.Text = "nolimpia"
            TxtProductoPrecio.Focus()
            Exit Sub
        End If
        If VentaAnticipo Then
            ' Amounts are typed with dots as thousands separators and a comma as the decimal mark;
            ' dropping the dots and turning the comma into a dot lets Val read them, so "1.234,50"
            ' becomes "1234.50", which is 1234.5.
            Dim montoFactura As Decimal = Val(TxtTotalFactura.Text.Replace(".", "").Replace(",", "."))
            Dim montoExentas As Decimal = Val(TxtDetalleExenta.Text.Replace(".", "").Replace(",", "."))
            Dim montoGravadas As Decimal = Val(TxtDetalleGravada.Text.Replace(".", "").Replace(",", "."))
            Dim montoPresupuestos As Decimal = Val(TxtTotalPresupuestos.Text.Replace(".", "").Replace(",", "."))
            ' With EstadoDetalle 2, the gross exempt and taxed amounts of the row at Linea - 1 are
            ' first taken out of the invoice total, so the detail amounts replace that row's
            ' amounts instead of adding to them; a total of 1000, a row of 300, a detail of 400
            ' and budgets of 1100 give 1000 - 300 + 400 = 1100, which passes.
            If EstadoDetalle = 2 Then
                montoFactura -= (CDec(detVentas.Rows(Linea - 1)("Exentabruta")) + CDec(detVentas.Rows(Linea - 1)("Gravadabruta")))
                If montoFactura + montoExentas + montoGravadas > montoPresupuestos Then
                    Mensaje("El monto de la factura no puede ser mayor que los presupuestos")
                    TxtProducto.Focus()
                    Exit Sub
                End If
            Else
                If montoFactura + montoExentas + montoGravadas > montoPresupuestos Then
                    Mensaje("El monto de la factura no puede ser mayor que los presupuestos")
                    TxtProducto.Focus()
                    Exit Sub
                End If
            End If
        End If

        If VentaConAnticipo = 1 Then
            ' The quantity may not exceed what ExistenPendientesPorProducto reports as still
            ' pending for this product in the budget held in TxtCodPresupuesto.Tag.
            If CDbl(TxtCantidad.Text.Trim) > CDbl(sentfuncion.ExistenPendientesPorProducto(CLng(TxtCodPresupuesto.Tag), CLng(TxtProducto.Tag))) Then
                Mensaje("La cantidad cargada supera a la cantidad presupuestada.")
                TxtCantidad.Focus()
                Exit Sub
            End If
        End If

        MakeDataSetVistaSet()

        MakeDataStyleConColor()

        DgDetalle.DataSource = detVentas

        ' Once the grid has rows, the header groups are disabled and the client field is made
        ' read-only; with no rows, the table styles and binding are dropped.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TxtCliente.ReadOnly = True
        Else
            DgDetalle.TableStyles.Clear()
            DgDetalle.DataSource = Nothing
        End If
        LimpiarDetalle()
        ' ultimaLinea 0 is treated as unset and replaced by the index of the last row, and the
        ' current cell then moves to that row.
        If ultimaLinea = 0 Then
            ultimaLinea = detVentas.Rows.Count - 1
        End If
        Dim celda As New DataGridCell(ultimaLinea, 0)
        DgDetalle.CurrentCell = celda
    End Sub

    ''' <summary>
    ''' Acts on the marker text left by other routines; after a "linea" pass the text is
    ''' "agregarNuevoDetalle()" unless AgregarDetalle changed it, so the next check then also runs
    ''' AgregarNuevoDetalle.
    ''' </summary>
    Private Sub TxtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFocus.GotFocus
        If TxtFocus.Text = "linea" Then
            TxtFocus.Text = "agregarNuevoDetalle()"
            AgregarDetalle()
            If TxtFocus.Text = "nolimpia" Then Exit Sub
            TxtProducto.Focus()

        End If
        If TxtFocus.Text = "agregarNuevoDetalle()" Then
            AgregarNuevoDetalle()
            TxtProducto.Focus()
        End If

        If TxtFocus.Text = "nolimpiar" OrElse TxtFocus.Text = "nolimpia" Then
            TxtProducto.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Outlines control a with six line controls brought to the front: the left side, bottom and
    ''' right side of the control, plus a raised top that sits 25 pixels above it and steps down
    ''' near its right edge. For a at (100, 50), 80 by 20 in size, Linea1 spans x 98 from y 25 to
    ''' 70, and Linea2 runs 84 wide at y 69. Mostrar shows or hides all six together.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Resets the form for a new sale; the dollar currency step can close the form, so setup stops
    ''' there when the currency code is empty or today has no rate.
    ''' </summary>
    Private Sub Nuevo()
        TxtCondicionVenta.ReadOnly = False
        TxtComisionProfesional.ReadOnly = True
        TxtProfesional.ReadOnly = True
        Limpiar()
        LimpiarDetalle()
        TxtSucursal.Text = sentfuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), Principal.EmpCodigo, True)
        TxtSucursal.Tag = Principal.SucCodigo
        LblSucursal.Text = Principal.SucDescripcion
        CargarVentasConfig()

        If ModificaPrecio = 0 Then
            TxtProductoPrecio.ReadOnly = True
        Else
            TxtProductoPrecio.ReadOnly = False
        End If
        If TxtFechaVenta.Text = "" Then
            TxtFechaVenta.Text = FunFecha()
        End If
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        If MonedaPredeterminada = 0 Then
            MonedaPredeterminadaGS()
        Else
            MonedaPredeterminadaDolares()
            If TxtMonedaPrincipal.Text = "" OrElse Verificarcotizacion() = False Then Exit Sub
        End If


        TxtDescuento.Text = CStr(0)
        ' This marker text makes the next focus on TxtFocus start a new detail line.
        TxtFocus.Text = "agregarNuevoDetalle()"
        Textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = CStr(0)
        Estado = 0
        TxtTipoventa.Text = CStr(1)
        DeshabilitarBotones()
        CmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        ' When a "PRE" voucher type exists, its code is kept in the Tag; otherwise the field is
        ' cleared and the Tag set to 0.
        If sentfuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", Principal.EmpCodigo) = True Then
            TxtPresupuestoCompro.Text = "PRE"
            TxtPresupuestoCompro.Tag = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TxtPresupuestoCompro.Text, Principal.EmpCodigo, True)
        Else
            TxtPresupuestoCompro.Tag = 0
            TxtPresupuestoCompro.Text = ""
        End If
        TxtTipoComprobante.Focus()
    End Sub

    ''' <summary>
    ''' Sets the dollar code "DL", looks up its code and name, then loads decimals and rate; with no
    ''' rate for today it warns and closes the form, and if any step throws it clears the currency
    ''' fields, reports the error and closes the form.
    ''' </summary>
    Private Sub MonedaPredeterminadaDolares()
        Try
            TxtMonedaPrincipal.Text = "DL"
            TxtMonedaPrincipal.Tag = sentfuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, Principal.EmpCodigo, True)
            LblMonedaPrincipal.Text = sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, Principal.EmpCodigo, True)
            codmoneda = TxtMonedaPrincipal.Tag
            If Verificarcotizacion() = False Then
                MessageBox.Show("No existe una cotización cargada para la fecha " & Date.Now.ToString("dd/MM/yyyy"), "Cotización", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Close()
                Exit Sub
            End If
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TxtMonedaPrincipal.Tag = 0
            TxtMonedaPrincipal.Text = ""
            LblMonedaPrincipal.Text = ""
            Mensaje("No se pudo cargar la moneda predeterminada: " & ex.Message)
            Close()
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Builds a condition on the currency Tag and FECHAMOVIMIENTO with today's date as dd/MM/yyyy,
    ''' and counts a result above zero as a rate being present; the Tag must already hold the
    ''' currency code.
    ''' </summary>
    Private Function Verificarcotizacion() As Boolean
        Return sentfuncion.Validar_Tabla("CODMONEDA", "COTIZACION", "CODMONEDA = " & TxtMonedaPrincipal.Tag & " AND FECHAMOVIMIENTO ", Date.Now.ToString("dd/MM/yyyy"), Principal.EmpCodigo, True) > 0
    End Function

    Private Sub Modificar()
        Dim mCodventa As Long = TxtCodventa.Text

        ' A FACTURAAFECTADA row for this sale makes the maximum equal to its positive code, which
        ' blocks editing because payments have been applied.
        Dim MaxFacturaAfectada As Long = sentfuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & mCodventa & " ")
        If MaxFacturaAfectada > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        Else
            Dim fmensa As New frmMensaje
            fmensa.lblMensaje.Text = "Desea modificar el Comprobante"
            fmensa.ShowDialog()
            If fmensa.DialogResult = DialogResult.Yes Then

                DeshabilitarBotones()
                ' This caption sets the save apart from the "&Grabar" caption that Nuevo sets.
                CmdGrabar.Text = "&GrabarMod."
            End If
            ' The dialog is disposed whichever button was pressed.
            fmensa.Dispose()
        End If
    End Sub
End Class
End Namespace
