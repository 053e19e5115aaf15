' Runs the screen behaviour of a returns form. It paints the gradient background, switches the
' buttons between browse and edit modes, clears the header and line fields, and keeps the return's
' line items in the in-memory detDevolucion table. On load the form wires its events, enters
' browse mode, sets the captions and builds the detail tables, then resets everything and loads
' the price-priority order. The user types each line into the detail text boxes. MakeDataSet reads
' them, works out the discount, net price, amount and IVA, and either appends a row or overwrites
' the row chosen by Linea when EstadoDetalle is 2. MakeDataStyle maps a subset of that table onto
' the dgDetalle grid.
Imports Stock.TextBoxNumerico
Imports Stock.Funcion
Imports WinPopup
Imports System.Data.SqlClient
Imports Stock.Reportes
Imports Stock.BD

Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when either gradient colour picker changes. Refresh repaints the form through
    ''' OnPaintBackground with the new colours. The colour names are then kept in Color1 and Color2
    ''' for code outside this method.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString


    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient that runs from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right, across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim bGradientBrush As Brush

        ' Any drawing error, such as an empty client rectangle while the form is minimised, is
        ' swallowed so painting never raises. The Finally block still disposes the brush if it was
        ' created.
        Try
            bGradientBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(bGradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not bGradientBrush Is Nothing Then
                bGradientBrush.Dispose()
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Closes the form on Esc. It is attached to the form's KeyPress in Texto, not through Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Esc character code. Other keys fall through with no effect.
        If KeyAscii = 27 Then
            ' cmdGrabar is enabled only in edit mode (see DeshabilitarBotones), so a voucher still
            ' being entered needs confirmation before it is discarded. In browse mode the form
            ' closes at once.
            If cmdGrabar.Enabled = True Then
                If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") = MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the whole form to an empty state for a new voucher or after a cancel. It clears the
    ''' header and total fields, empties the four detail grids and their tables, resets the
    ''' line-editing state and rebuilds the table schemas.
    ''' </summary>
    Sub Limpiar()

        TextBox2.ReadOnly = False
        TextBox8.ReadOnly = False
        ' TextBox2 and TextBox8 are unlocked above before they are cleared, so a later entry can
        ' type into them again.
        TextBox1.Text = ""

        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""

        TextBox12.Text = ""
        TextBox14.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox13.Text = ""
        TextBox5.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox21.Text = ""


        TextBox20.Text = ""


        ' Each grid is detached before its table is emptied. MakeTable and the other Make calls at
        ' the end then replace these table objects with fresh ones.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detDevolucion.Rows.Clear()
        detVentas.Rows.Clear()
        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing
        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing
        detTarjetas.Rows.Clear()
        dgTarjeta.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""

        TxtMoneda6.Text = ""

        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""


        ' These hidden fields are reset to "0" rather than left empty because MakeDataSet converts
        ' them straight to Decimal, and an empty string would fail that conversion.
        TxtMoneda17.Text = "0"
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda22.Text = "0"
        TxtMoneda23.Text = "0"

        TxtMoneda26.Text = ""
        TxtMoneda13.Text = ""

        CodigoLinea.Text = ""

        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label30.Text = ""
        Label29.Text = ""

        Label61.Text = ""

        ' Both rate option buttons are set back to the sale-rate choice for the next voucher.
        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True

        GroupBox2.Enabled = True
        cmdGrabar.Text = ""
        TxtMoneda4.ReadOnly = False


        CargarFormaPago = 3
        Panel1.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False
        ' EstadoDetalle 0 means no existing line is being edited, so MakeDataSet will append
        ' rather than overwrite. The other EstadoDetalle fields are reset the same way.
        EstadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        LimpiarDetalle()
        MakeTable()
        MakeTableTarjetas()
        MakeTableSimcard()
        MakeTableDsn()

    End Sub

    ''' <summary>
    ''' Prepares the line-entry area for the next item. It brings the first control of each button
    ''' pair to the front and clears the code, description, quantity, price and amount fields.
    ''' </summary>
    Private Sub LimpiarDetalle()

        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()


        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""


    End Sub

    ''' <summary>
    ''' Does the one-time setup called from Load. It sets the captions, creates the lookup tables
    ''' and the four detail tables, sets the decimal places of the quantity-type money fields, hides
    ''' the helper fields used only for calculation, and hooks up the Esc handler.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Cliente*"
        Label2.Text = "Tipo de Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion"
        Label7.Text = "Cotizacion2"
        Label8.Text = "Codigo*"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "SubTotal"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Iva"
        Label18.Text = "Total Factura"
        ' Label24 is assigned twice here, so only the second caption is shown.
        Label24.Text = "Cuota"
        Label24.Text = "Tipo de Comprobante*"
        Label22.Text = "Numero*"
        Label31.Text = "Sucursal*"
        Label28.Text = "Vendedor*"
        Label25.Text = "Total Costo"
        Label32.Text = "Timbrado: "
        Label32.Font = New Font("Microsoft Sans Serif", 10.6!, FontStyle.Bold)
        Label32.ForeColor = Color.Black

        MakeTable()
        MakeTableTarjetas()
        MakeTableSimcard()
        MakeTableDsn()
        ' The hidden rate, percentage and coefficient fields that MakeDataSet reads use the same
        ' precision as quantities, not as amounts.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TextBox1.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox19.Visible = False

        CodigoLinea.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda17.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False
        TxtMoneda14.Visible = False

        Label3.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label61.Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed

        ' The handler is added here, not declared with Handles, so Texto must run only once per
        ' form instance or Salir would fire twice for each key.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Browse mode: the navigation, new, modify, delete and search buttons are on, save and cancel
    ''' are off, and all line-editing button pairs are hidden. DeshabilitarBotones is its exact
    ''' inverse.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Nuevo1.Visible = False
        Nuevo2.Visible = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Zoom1.Visible = False
        Zoom2.Visible = False
        Copiar1.Visible = False
        Copiar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub

    ''' <summary>
    ''' Edit mode: only save and cancel stay enabled, and the line-editing buttons appear. This is
    ''' the state in which Salir asks before closing.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Nuevo1.Visible = True
        Nuevo2.Visible = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Zoom1.Visible = True
        Zoom2.Visible = True
        Copiar1.Visible = True
        Copiar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' The order matters. Browse mode is set before Texto builds the tables and captions, and
    ''' Limpiar then clears what Texto prepared. The configuration and priority lookups come last,
    ''' after the form is in a clean state.
    ''' </summary>
    Private Sub Devolucion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        Limpiar()

        Call MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        OrdenPrioridad()
        ' The caller sets Tag to choose the mode. Only the exact value "AplicaciónFactura" gives
        ' the invoice-applied title, and anything else, including no Tag, gives the automatic one.
        If Me.Tag = "AplicaciónFactura" Then
            Me.Text = "Devolución con Aplicación por Factura"
        Else
            Me.Text = "Devolución con Aplicación Automática"
        End If

        Me.cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Loads the company's default IVA. It takes the code of the first default row, then looks up
    ''' that code's percentage into TxtMoneda22 and its coefficient into TxtMoneda23. MakeDataSet
    ''' later reads both of these.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Dim dsDatos As New DataSet
        Dim dtDatos As New DataTable
        Dim lcodIva As Long

        Try

            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            dsDatos = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            ' Adding a binding pushes the current row's value into the control at once. This is
            ' how TextBox12 gets the default IVA code used in the next lookup.
            TextBox12.DataBindings.Add(New Binding("Text", dsDatos, "Table.CODIVA"))

            dtDatos = sentIva.DsRecorrerDescripcion(Val(TextBox12.Text), EmpCodigo)

            ' Each binding is added and then cleared straight away. This copies the first row's
            ' percentage and coefficient into the boxes as plain text, which later edits or loads
            ' cannot change.
            TxtMoneda22.DataBindings.Add(New Binding("Text", dtDatos, "PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dtDatos, "COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString)

        Finally
            ' This check runs in Finally, so a failed query and an empty result both end with the
            ' same warning. Only SqlException is caught, so other errors still propagate after the
            ' warning.
            If TxtMoneda22.Text = "" Then
                Mensajes("No existe un IVA predeterminado, por favor ingrese uno")

            End If

        End Try


    End Sub

    ''' <summary>
    ''' Reads the company's price-priority order and binds the first priority code to TextBox14.Tag,
    ''' where the rest of the form can find it.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Dim dtDatos As New DataTable

        Try

            TextBox14.DataBindings.Clear()
            dtDatos = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo).Tables("Table")

            ' The binding goes to Tag, not Text, so the code is held without showing in the hidden
            ' box.
            TextBox14.DataBindings.Add(New Binding("TAG", dtDatos, "CODPRIORIDAD"))


        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)

        Finally
            ' When nothing was bound, Tag is Nothing, and Nothing compares equal to 0. An empty
            ' result or a failed load (shown above) therefore shows this warning.
            If TextBox14.Tag = 0 Then
                Mensajes("No existe orden en Precio Prioridad, por favor verifique")

            End If

        End Try


    End Sub


    ''' <summary>
    ''' Builds a new, empty schema for the return lines. The table name must stay "detDevolucion"
    ''' because MakeDataStyle maps its grid style by that name. Amounts are stored as strings, while
    ''' Lin, product, line and currency codes are Int64 and Eliminado is Int16.
    ''' </summary>
    Private Sub MakeTable()
        detDevolucion = New DataTable("detDevolucion")
        Dim FechaT As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim ConceptoT As DataColumn = New DataColumn("Codigo", GetType(System.String))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim CodLinea As DataColumn = New DataColumn("CodLinea", GetType(System.Int64))
        Dim DescripcionT As DataColumn = New DataColumn("Descripcion", GetType(System.String))
        Dim CantidadT As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim ExentaT As DataColumn = New DataColumn("Exenta", GetType(System.String))
        Dim GravadaT As DataColumn = New DataColumn("Gravada", GetType(System.String))
        Dim IvaT As DataColumn = New DataColumn("Iva", GetType(System.String))
        Dim PorIvaT As DataColumn = New DataColumn("PorIva", GetType(System.String))
        Dim PorDescT As DataColumn = New DataColumn("PorDesc", GetType(System.String))
        Dim DescuentoT As DataColumn = New DataColumn("Descuento", GetType(System.String))
        Dim EliminadoT As DataColumn = New DataColumn("Eliminado", GetType(System.Int16))
        Dim UltimoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(System.String))
        Dim CodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Precioventabruto As DataColumn = New DataColumn("Precioventabruto", GetType(System.String))
        Dim PrecioventaNeto As DataColumn = New DataColumn("Precioventaneto", GetType(System.String))
        Dim precioventalista As DataColumn = New DataColumn("Precioventalista", GetType(System.String))
        Dim CostoPromedio As DataColumn = New DataColumn("Costopromedio", GetType(System.String))
        Dim Porcencomi As DataColumn = New DataColumn("Porcencomi", GetType(System.String))

        ' The columns are added in a different order from their declarations. Code here reaches
        ' columns by name, so the order only shows in positional access or an unstyled grid.
        detDevolucion.Columns.Add(FechaT)
        detDevolucion.Columns.Add(ConceptoT)
        detDevolucion.Columns.Add(DescripcionT)
        detDevolucion.Columns.Add(CantidadT)
        detDevolucion.Columns.Add(Precioventabruto)
        detDevolucion.Columns.Add(PrecioventaNeto)
        detDevolucion.Columns.Add(precioventalista)
        detDevolucion.Columns.Add(ExentaT)
        detDevolucion.Columns.Add(GravadaT)
        detDevolucion.Columns.Add(EliminadoT)
        detDevolucion.Columns.Add(CodProducto)
        detDevolucion.Columns.Add(CodLinea)
        detDevolucion.Columns.Add(IvaT)
        detDevolucion.Columns.Add(PorIvaT)
        detDevolucion.Columns.Add(PorDescT)
        detDevolucion.Columns.Add(CostoPromedio)
        detDevolucion.Columns.Add(UltimoCosto)
        detDevolucion.Columns.Add(DescuentoT)
        detDevolucion.Columns.Add(CodMoneda)
        detDevolucion.Columns.Add(Porcencomi)

    End Sub

    ''' <summary>
    ''' Turns the detail text boxes into one line of detDevolucion. It converts the inputs to
    ''' Decimal, picks the IVA percentage and coefficient and the discount rate, computes the
    ''' discount, net price, amount and IVA, then writes the row and calls MakeTotales. Any empty
    ''' numeric box here makes the Decimal conversion throw.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim Cantidad As Decimal = TxtMoneda3.Text
        Dim precioventabruto As Decimal = TxtMoneda4.Text
        Dim precioventaneto As Decimal
        Dim PrecioVentaListado As Decimal = TxtMoneda4.Text
        Dim Exenta1 As Decimal = TxtMoneda6.Text
        Dim Gravada1 As Decimal = TxtMoneda5.Text
        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim PrecioCosto As Decimal = TxtMoneda18.Text
        Dim PrecioCostoPromedio As Decimal = TxtMoneda14.Text


        Dim Iva As Decimal
        Dim Descuento As Decimal
        Dim DescuentoTotal As Decimal
        Dim Codmoneda1 As Decimal
        Dim Codmoneda2 As Decimal

        Codmoneda1 = TxtMoneda19.Text
        Codmoneda2 = TxtMoneda20.Text
        Dim Porcentaje1cambio As Decimal = TxtMoneda17.Text
        Dim Porcentaje2cambio As Decimal = TxtMoneda21.Text

        Dim PorIva As Decimal
        Dim Coheficiente As Decimal
        Dim PorcentajeIva As Decimal = TxtMoneda22.Text
        Dim Porcendesc As Decimal = TxtMoneda23.Text


        ' Chooses the IVA inputs. An exempt client (ClienteExento = 1) gets 0 and 0. Otherwise,
        ' when CALCIVA is 1 and TxtMoneda6 is non-zero, the default IVA values from TxtMoneda22
        ' and 23 are used. All other cases use the per-item values held in TxtMoneda19 and 20.
        If ClienteExento <> 1 Then

            If CALCIVA = 1 Then
                If TxtMoneda6.Text = 0 Then
                    Coheficiente = Codmoneda2
                    PorIva = Codmoneda1

                Else
                    Coheficiente = Porcendesc
                    PorIva = PorcentajeIva

                End If
            Else
                Coheficiente = Codmoneda2
                PorIva = Codmoneda1

            End If

        Else
            Coheficiente = 0
            PorIva = 0

        End If

        Dim PorcentajeDescuento2 As Decimal
        ' CALCDESC picks which stored percentage is the discount rate: TxtMoneda17 when it is 1,
        ' TxtMoneda21 otherwise.
        If CALCDESC = 1 Then
            PorcentajeDescuento2 = Porcentaje1cambio

        Else
            PorcentajeDescuento2 = Porcentaje2cambio

        End If

        ' Example with price 100, a 10% rate, quantity 3 and Candecimales 0: the unit discount is
        ' 10 and DescuentoTotal is 3×100×10/100 = 30. Both values are rounded to the currency's
        ' decimal places.
        Descuento = (precioventabruto * PorcentajeDescuento2) / 100

        Descuento = Math.Round(Descuento, Candecimales)
        DescuentoTotal = (Cantidad * precioventabruto * PorcentajeDescuento2) / 100
        DescuentoTotal = Math.Round(DescuentoTotal, Candecimales)

        ' When TxtMoneda6 is 0, the whole line (quantity × gross price) goes to Gravada with no
        ' IVA. Otherwise it goes to Exenta, and IVA is worked out from a net unit price that has
        ' the coefficient removed.
        If TxtMoneda6.Text = 0 Then
            Gravada = Cantidad * precioventabruto
            Exenta = 0
            Iva = 0
            ' PrecioVentaNeto is a fresh local that starts at 0, so here it is always gross minus
            ' unit discount. In the example that is 100 − 10 = 90.
            If PrecioVentaNeto = 0 Then
                PrecioVentaNeto = precioventabruto - Descuento
            End If
        Else
            Gravada = 0
            Exenta = Cantidad * precioventabruto
            If PrecioVentaNeto = 0 Then
                PrecioVentaNeto = precioventabruto - Descuento
            End If
            If ClienteExento <> 1 Then
                ' Example: 90 / 1.1 = 81.818… rounds to 82 with 0 decimals. With PorIva 10 and
                ' quantity 3, Iva below is 3×82×10/100 = 24.6. A coefficient of 0 from a
                ' non-exempt item would make this division throw.
                PrecioVentaNeto = Math.Round(PrecioVentaNeto / Coheficiente, Candecimales)
            Else
                PrecioVentaNeto = PrecioVentaNeto
            End If


            Iva = (Cantidad * PrecioVentaNeto * PorIva) / 100
        End If

        ' The computed amounts are written back into the boxes. The row assignments below then
        ' read TxtMoneda5 and TxtMoneda6 after this rewrite, not the values the user typed.
        TxtMoneda18.TextoSQL(PrecioCosto)
        TxtMoneda5.TextoSQL(Gravada)
        TxtMoneda6.TextoSQL(Exenta)
        TxtMoneda14.TextoSQL(PrecioCostoPromedio)


        ' EstadoDetalle 2 means an existing line is being edited, and Linea holds its 1-based
        ' number, so row Linea−1 is overwritten. Both are then reset so the next call appends.
        If EstadoDetalle = 2 Then
            detDevolucion.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1).Item("precioventaneto") = PrecioVentaNeto
            detDevolucion.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detDevolucion.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Linea - 1).Item("Iva") = Iva
            detDevolucion.Rows(Linea - 1).Item("PorIva") = PorIva
            detDevolucion.Rows(Linea - 1).Item("PorDesc") = PorcentajeDescuento2
            detDevolucion.Rows(Linea - 1).Item("Descuento") = DescuentoTotal
            detDevolucion.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Linea - 1).Item("Eliminado") = 0
            ' The commission percentage is looked up from the product by barcode (TextBox9) each
            ' time a line is saved, not kept from an earlier entry.
            detDevolucion.Rows(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(Linea - 1).Item("CodMoneda") = TextBox10.Tag
            detDevolucion.Rows(Linea - 1).Item("CodLinea") = CodigoLinea.Text
            Linea = 0
            EstadoDetalle = 0

        Else
            Dim drNew4 As DataRow
            Dim Largo As Integer
            ' Lin is count+1, so line numbers stay 1-based and match the row index plus one as
            ' long as rows are only appended here. Example: with 2 rows the new row gets Lin 3 and
            ' sits at index 2.
            Largo = detDevolucion.Rows.Count + 1
            drNew4 = detDevolucion.NewRow()
            drNew4("Lin") = Largo

            detDevolucion.Rows.Add(drNew4)

            detDevolucion.Rows(Largo - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(Largo - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Largo - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(Largo - 1).Item("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Largo - 1).Item("precioventaneto") = PrecioVentaNeto
            detDevolucion.Rows(Largo - 1).Item("precioventalista") = precioventalista
            detDevolucion.Rows(Largo - 1).Item("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Largo - 1).Item("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Largo - 1).Item("Iva") = Iva
            detDevolucion.Rows(Largo - 1).Item("PorIva") = PorIva
            detDevolucion.Rows(Largo - 1).Item("PorDesc") = PorcentajeDescuento2
            detDevolucion.Rows(Largo - 1).Item("Descuento") = DescuentoTotal
            detDevolucion.Rows(Largo - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Largo - 1).Item("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Largo - 1).Item("Eliminado") = 0
            detDevolucion.Rows(Largo - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Largo - 1).Item("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(Largo - 1).Item("CodMoneda") = TextBox10.Tag
            detDevolucion.Rows(Largo - 1).Item("CodLinea") = CodigoLinea.Text

        End If

        ' MakeTotales runs after both the insert and the update paths, so totals taken from the
        ' table include this line.
        MakeTotales()


    End Sub

    ''' <summary>
    ''' Builds the grid layout for detDevolucion. Only Lin, code, description, quantity, gross
    ''' price, exempt and taxed amounts are shown. Every other column stays in the table but is
    ''' hidden.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim ts1 As DataGridTableStyle = New DataGridTableStyle
        ts1.MappingName = "detDevolucion"
        ts1.AlternatingBackColor = Color.LightGray
        ' With sorting off, the grid always lists rows in the order they were added, which matches
        ' their Lin numbers.
        ts1.AllowSorting = False


        Dim csLin As DataGridTextBoxColumn = New DataGridTextBoxColumn
        csLin.MappingName = "Lin"
        csLin.HeaderText = ""
        csLin.Width = 20



        ts1.GridColumnStyles.Add(csLin)


        Dim csCodigo As DataGridTextBoxColumn = New DataGridTextBoxColumn
        csCodigo.MappingName = "Codigo"
        csCodigo.HeaderText = "Codigo"
        csCodigo.Width = 90

        ts1.GridColumnStyles.Add(csCodigo)


        Dim csDescripcion As DataGridTextBoxColumn = New DataGridTextBoxColumn
        csDescripcion.MappingName = "Descripcion"
        csDescripcion.HeaderText = "Descripción"
        ' The description column takes the width left over by the fixed columns. For example, on a
        ' 1000-pixel-wide form it is 470 pixels. A form narrower than 530 pixels would give a
        ' negative width.
        csDescripcion.Width = Me.Width - 530
        ts1.GridColumnStyles.Add(csDescripcion)

        Dim csCantidad As DataGridTextBoxColumn = New DataGridTextBoxColumn
        csCantidad.MappingName = "Cantidad"
        csCantidad.HeaderText = "Cantidad"
        csCantidad.Width = 70
        ts1.GridColumnStyles.Add(csCantidad)

        Dim csPrecio As DataGridTextBoxColumn = New DataGridTextBoxColumn
        csPrecio.MappingName = "Precioventabruto"
        csPrecio.HeaderText = "Precio"
        csPrecio.Width = 70
        ts1.GridColumnStyles.Add(csPrecio)


        Dim csExenta As DataGridTextBoxColumn = New DataGridTextBoxColumn
        csExenta.MappingName = "Exenta"
        csExenta.HeaderText = "Exenta"
        csExenta.Width = 90
        ts1.GridColumnStyles.Add(csExenta)

        Dim csGravada As DataGridTextBoxColumn = New DataGridTextBoxColumn
        csGravada.MappingName = "Gravada"
        csGravada.HeaderText = "Gravada"
        csGravada.Width = 90
        ts1.GridColumnStyles.Add(csGravada)



        ts1.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so lines can only change through the detail boxes and
        ' MakeDataSet. Any old styles are cleared first so repeated calls do not stack duplicate
        ' mappings.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(ts1)


    End Sub

    ''' <summary>
    ''' Starts entry of the next line: it clears the detail fields and puts the cursor in the code
    ''' box.
    ''' </summary>
    Sub agregarNuevoDetalle()

        LimpiarDetalle()
        TextBox9.Focus()

    End Sub


End Class
End Namespace
