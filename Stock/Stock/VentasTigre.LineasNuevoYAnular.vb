' Handles the detail-line workflow of the sales form. It loads a grid row into the edit fields,
' validates and adds lines, draws a highlight frame around a control, resets the form for a new
' document, and guards the modify and void actions with database checks. txtFocus acts as a small
' state holder: its Text ("linea", "agregarNuevoDetalle()", "nolimpia") tells the GotFocus handler
' which step to run. Option Compare Text makes those string comparisons case-insensitive.
Option Compare Text
Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form


    'CAMPOS PARA CONTROL DE STOCK

#Region " Otras Funciones "

    ''' <summary>
    ''' Linea is 1-based, so Linea = 3 reads row index 2. The row's code, description, quantity,
    ''' gross price and exempt/taxed amounts are copied into the edit boxes, totals are recomputed,
    ''' and EstadoDetalle is set to 2 so the line is treated as being edited.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        Dim dblCantidad As Decimal = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = dblCantidad 'Cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim dblPrecioventa As Decimal = detVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = dblPrecioventa 'PreciounitarioBruto
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta") 'Exenta
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada") 'Gravada
        MakeTotales()
        EstadoDetalle = 2 'Edicion de linea
    End Sub
#End Region

#Region " Funciones de Detalle "


    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Empty boxes become 0 so the numeric comparisons below compare against a number instead
        ' of an empty string.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        ' On a failed check, "nolimpia" tells the GotFocus handler not to move focus away from the
        ' field focused here.
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' The dataset and grid style are rebuilt before the grid is rebound to detVentas.
        MakeDataSet()
        MakeDataStyleConColor()

        dgDetalle.DataSource = myDataSet.tables("detVentas")

        ' Once any line exists, the header groups and TextBox2 are locked. With no rows, the grid
        ' is unbound and its styles are cleared.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox2.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' When ultimaLinea is unset, the cursor goes to the last row; with 4 rows that is index 3.
        If ultimaLinea = Nothing Then
            ultimaLinea = detVentas.Rows.Count - 1
        End If
        Dim celda As New DataGridCell(ultimaLinea, 0)
        dgDetalle.CurrentCell = celda
    End Sub

    ''' <summary>
    ''' After "linea", the text is switched to "agregarNuevoDetalle()" before agregarDetalle runs.
    ''' If the add succeeds the text keeps that value, so the second block below also runs in the
    ''' same call and starts a new line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' Validation failed; exiting keeps focus on the field agregarDetalle selected.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' Only reached with "nolimpia" when the handler was entered with that value.
        If txtFocus.Text = "nolimpia" Then TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Draws six thin controls as a frame around control a, which is late-bound. For a at (100,50)
    ''' with width 80: the left edge runs from y=25 down to 70 at x=98. The top runs from x=98 to
    ''' 162 at y=25. A drop at x=162 runs from y=25 to 50, then a short step runs from x=164 to 179
    ''' at y=48. The right side is at x=179, and the bottom is at y=69.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean) ' "a" es el control se va a usar para titilar la linea
        ' The lines are raised so they are drawn over a and neighbouring controls.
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
    ''' Resets the form for a new document. It clears fields, loads the branch from the logged-in
    ''' session, and reads the sales configuration. Price editing is enabled only when
    ''' ModificaPrecio is nonzero and the discount field only when CALCDESC is 1. Default VAT and
    ''' currency are applied.
    ''' </summary>
    Private Sub Nuevo()

        TextBox20.ReadOnly = False
        TxtMoneda27.ReadOnly = True
        TextBox29.ReadOnly = True

        limpiar()
        limpiarDetalle()
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.SucDescripcion
        CargarVentasConfig()
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' The date is filled only when empty, so a date already typed is kept.
        If TextBox5.Text = "" Then TextBox5.Text = funFecha()
        IvaPredeterminado()
        MonedaPredeterminada()
        TxtMoneda17.Text = 0
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If

        ' These values make the next focus on txtFocus and textfocus2 start a new detail line and
        ' the installment entry.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0 'interes global como 0 %
        Estado = 0 'estado del comp. 0 en proceso, 1 aprobado, 2 anulado 19/12/2008
        TextBox11.Text = 1 'estado del comp. 1 de contado, 2 a credito 19/12/2008
        TextBox13.Text = 0 'pedidos internos 19/03/2009
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Binds the label and TextBox6 Text and Tag to the default currency row, then loads its
    ''' exchange rate. Any exception is swallowed. The Finally block still warns when no currency
    ''' was bound.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet()
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            'TAG POR TEXTO
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            ' Read right after binding so codmoneda holds the bound CODMONEDA before
            ' MonedaCotizacion runs.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub Modificar()

        Dim idVENTA As Int64
        idVENTA = TextBox1.Text
        ' Any FACTURAAFECTADA row for this sale (Maximo > 0) blocks modification before the user
        ' is asked.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & CStr(idVENTA) & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim ven As New frmMensaje
        ven.lblMensaje.Text = "Desea modificar el Comprobante"
        ven.ShowDialog()
        ' Only a Yes answer unlocks editing and relabels the save button for the modify path.
        If ven.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        ven.Dispose()
    End Sub


    ''' <summary>
    ''' Acts only when a sale is loaded. It checks inventory dates, then refuses if the sale appears
    ''' in payments, ledger entries, the sales book, cash receipts, deliveries or distribution, or
    ''' is already voided. After confirmation, sentVentas.Anular receives the header and detail
    ''' data.
    ''' </summary>
    Private Sub Anular()
        Dim i As Integer

        If TextBox1.Text.Length > 0 Then

            ' Rows are walked 1-based, hence i - 1. Any product whose last inventory at this
            ' branch is later than the document date stops the void.
            For i = 1 To detVentas.Rows.Count
                ultimoinventario = ""
                ultimoinventario = sentFuncion.fechaUltimoInventario(detVentas.Rows(i - 1)("codproducto"), CLng(TextBox17.Tag)) ' 14-03-2022
                If ultimoinventario <> "" Then
                    ' A document dated 10/03 with an inventory on 15/03 is blocked.
                    If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                        Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(i - 1)("codigo") + "...!")
                        Exit Sub
                    End If
                End If
            Next

            Dim VENTA As Int64
            VENTA = TextBox1.Text
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & CStr(VENTA) & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & CStr(Val(TextBox1.Text)) + " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & CStr(Val(TextBox1.Text)) + " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado en el libro de ventas")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & CStr(Val(TextBox1.Text)) + " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & CStr(Val(TextBox1.Text)) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                Exit Sub
            End If

            ' A Validar_Tabla result of 1 for ESTADO is treated here as already voided.
            If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo, True) = 1 Then
                Mensaje("Esta venta ya está anulada")
                Exit Sub
            End If


            ' Delivery and distribution records must be removed before voiding; these are checked
            ' after the accounting checks.
            If sentFuncion.Maximo("CODVENTA", "VENTASENTREGA WHERE CODVENTA = " & CStr(Val(TextBox1.Text)) + " ") > 0 Then
                Mensaje("Primero debe eliminar la entrega de mercaderias de esta venta")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "REPARTODETALLE WHERE CODVENTA = " & CStr(Val(TextBox1.Text)) + " ") > 0 Then
                Mensaje("Primero debe eliminar el reparto de mercaderias de esta venta")
                Exit Sub
            End If

            Dim dt As New frmMensaje
            dt.lblMensaje.Text = "Desea anular el Comprobante"
            dt.ShowDialog()
            If dt.DialogResult = DialogResult.Yes Then

                If sentVentas.Anular(TextBox1.Text, TextBox17.Tag, detVentas, detCobranza, TextBox3.Tag, Principal.EmpCodigo, TextBox4.Text, _
                TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo) = True Then
                    Mensaje("Comprobante anulado correctamente")

                    CargarDatos = True
                    ' After a successful void, the form is cleared and the grid is rebound so it
                    ' shows the emptied detail.
                    limpiar()
                    limpiarDetalle()
                    MakeDataStyleConColor()
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                Else
                    Mensaje("El registro no se ha anulado")
                End If
            End If
            dt.Dispose()
        End If
    End Sub

#End Region

End Class
End Namespace
