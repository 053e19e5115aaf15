Namespace stock
''' <summary>
''' What the net-price quote screen calls and its files lack, as its copy with the same boxes
''' (PresupuestoVentaDolarNeto) holds it: the clearing of the quote and its line, the buttons of
''' browse and edit mode, the lines' table, the voucher of the machine, the lost-quote reasons, its
''' Load and the colour pickers' repaint.
''' </summary>
Partial Public Class PresupuestoVentaNeto

    Public Sub limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        ' A Tag of "0" marks that no code is selected; traer_comprobante stores the voucher type
        ' code in TextBox3.Tag the same way.
        Me.TextBox2.Tag = "0"
        Me.TextBox3.Text = ""
        Me.TextBox3.Tag = "0"
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""

        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = "1"
        Me.TextBox12.Text = ""
        Me.TextBox13.Text = "0"
        Me.TextBox17.Text = ""
        Me.TextBox19.Text = ""

        ' Unbinds the grid before emptying the rows. Rows.Clear keeps the column schema built by
        ' MakeTable.
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing
        detPresupuestoVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        Me.TextBox8.Text = 0
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda7.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda9.Text = ""
        Me.TxtMoneda10.Text = ""
        Me.TxtMoneda11.Text = ""
        Me.TxtMoneda12.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.TxtMoneda17.Text = "0"
        TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
        Me.TxtMoneda18.Text = ""
        Me.TxtMoneda19.Text = "0"
        TxtMoneda19.TextoSQL(Me.TxtMoneda19.Text)
        Me.TxtMoneda20.Text = "0"
        TxtMoneda20.TextoSQL(Me.TxtMoneda20.Text)
        Me.TxtMoneda21.Text = "0"
        TxtMoneda21.TextoSQL(Me.TxtMoneda21.Text)
        Me.TxtMoneda22.Text = "0"
        TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
        Me.TxtMoneda23.Text = "0"
        TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Me.TxtMoneda26.Text = ""
        Me.Label19.Text = ""
        Me.Label20.Text = ""
        Me.Label21.Text = ""
        Me.Label29.Text = ""
        Me.Label31.Text = ""
        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True
        Me.cmdGrabar.Text = ""
        Me.GroupBox2.Enabled = True
        Me.GroupBox7.Enabled = True
        CargarFormaPago = 3
        ' Resets to the "Incluido" option; the "Desglosado" option is unchecked.
        RadioButton4.Checked = False
        RadioButton3.Checked = True
        Chk_Anticipo.Checked = False
        Label22.Visible = False
        Label23.Text = ""
        cb_remision.Checked = False
        TextBox6.ReadOnly = True


    End Sub

    Public Sub LimpiarDatabindsMoneda()
        ' Bindings must be cleared before rebinding, because adding a second binding to the same
        ' property throws.
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda5.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda10.DataBindings.Clear()
        Me.TxtMoneda11.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda17.DataBindings.Clear()
        Me.TxtMoneda18.DataBindings.Clear()
        Me.TxtMoneda19.DataBindings.Clear()
        Me.TxtMoneda20.DataBindings.Clear()
        Me.TxtMoneda21.DataBindings.Clear()
        Me.TxtMoneda22.DataBindings.Clear()
        Me.TxtMoneda23.DataBindings.Clear()
        Me.TxtMoneda26.DataBindings.Clear()

    End Sub

    Public Sub LimpiarDatabinds()
        ' Also covers TextBox14 to TextBox16, whose text limpiar does not reset.
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.TextBox14.DataBindings.Clear()
        Me.TextBox15.DataBindings.Clear()
        Me.TextBox16.DataBindings.Clear()
        Me.TextBox17.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label21.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label31.DataBindings.Clear()
        Me.TextBox19.DataBindings.Clear()
        Label23.DataBindings.Clear()
        cb_remision.DataBindings.Clear()
        Chk_Anticipo.DataBindings.Clear()
    End Sub

    Private Sub limpiarDetalle()
        ' Each pair overlaps, and the "1" control of each pair is brought on top for a fresh line
        ' entry.
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Me.TextBox9.Text = ""
        Me.TextBox9.Tag = 0
        Me.TextBox10.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        ' Together with the cleared fields above, this returns line entry to its initial state.
        EstadoDetalle = 0
    End Sub

    Private Function funFecha() As String
        Dim fecha As String
        ' The parts are joined with a literal "/" because "/" inside a Format pattern is the
        ' culture's date separator. This way the result is always dd/MM/yyyy.
        fecha = Format(Now, "dd")
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        Return fecha
    End Function

    ''' <summary>
    ''' Browse mode: this is the exact inverse of DeshabilitarBotones, so a control added to one
    ''' must be added to the other.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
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
        btnPresupuestoPerdido.Visible = True

    End Sub

    ''' <summary>
    ''' Edit mode: only save and cancel are usable, and the line editing buttons are shown.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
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
        btnPresupuestoPerdido.Visible = False
    End Sub

    Public Sub CargarComboboxSet()
        cbx_motivoPPerdido.DataBindings.Clear()
        ' The returned source must have "Nombre" and "Codigo" columns for the display and value
        ' members below.
        cbx_motivoPPerdido.DataSource = sentFuncion.GetMotivosPresupuestoPerdido(EmpCodigo)
        cbx_motivoPPerdido.DisplayMember = "Nombre"
        cbx_motivoPPerdido.ValueMember = "Codigo"
    End Sub

    Public Sub traer_comprobante()

        Try

            ' Takes the highest voucher type number among the quote-type vouchers set up for this
            ' machine's IP, company and branch (TextBox17.Tag).
            Dim Numero As String = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D" & _
                                    " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE" & _
                                    " WHERE IP = '" & IpMaquina3 & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.PRESUPUESTOS = 1 AND CODSUCURSAL = " & TextBox17.Tag)

            Dim Codigo As String = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Numero, EmpCodigo, True)
            ' If Codigo is empty, Integer.Parse throws here before the check below runs, so that
            ' case ends in the Catch message.
            Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESCOMPROBANTE FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = " & Integer.Parse(Codigo))
            Dim ultimo As String = sentFuncion.ExecuteScalar("SELECT ULTIMO FROM DETPC WHERE CODCOMPROBANTE = " & Codigo & " AND IP = '" & IpMaquina3 & "' AND CODSUCURSAL = " & TextBox17.Tag)
            ' In VB a Nothing string compares equal to "", so lookups that returned Nothing also
            ' land here.
            If Numero = "" Or Codigo = "" Or descripcion = "" Or ultimo = "" Then
                Mensaje("Este comprobante no tiene rango asignado en esta sucursal")
                Me.TextBox4.Text = ""
                Me.TextBox3.Tag = 0
                Me.TextBox3.Text = ""
                Exit Sub
            End If
            ' String plus number adds numerically: an ULTIMO of "41" gives 42, padded to "000042".
            ' PadLeft never shortens a number longer than six digits, and a non-numeric ULTIMO
            ' throws into the Catch.
            Me.TextBox4.Text = ultimo + 1
            Me.TextBox4.Text = Me.TextBox4.Text.Trim.PadLeft(6, "0")
            ' Tag holds the numeric code; Text shows the voucher type number.
            Me.TextBox3.Tag = Integer.Parse(Codigo)
            Me.TextBox3.Text = Numero
            Me.Label20.Text = descripcion
            Me.TextBox3.Focus()
        Catch ex As Exception
            MsgBox("Error al traer el comprobante")
        End Try
    End Sub

    Private Sub MakeTable()

        ' Each call replaces the table, so rows are lost and anything bound to the old instance no
        ' longer sees this one.
        detPresupuestoVentas = New DataTable("detPresupuestoVentas")

        ' Amounts are stored as strings; only Lin, CodProducto and CodMoneda are Long and
        ' Eliminado is Short.
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        ' The column is named "GravadaBruta", not after the variable. Name lookups must use the
        ' column names, such as "Precioventabruto" and "Porcencomi".
        Dim GravadaBruto As New DataColumn("GravadaBruta", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Short))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim PrecioventaBruto As New DataColumn("Precioventabruto", GetType(String))
        Dim PrecioventaNeto As New DataColumn("Precioventaneto", GetType(String))
        Dim PrecioventaNetoiva As New DataColumn("Precioventanetoiva", GetType(String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim PorceComi As New DataColumn("Porcencomi", GetType(String))
        ' Column order comes from these Add calls, not from the declarations above, so any code
        ' reading columns by index depends on this order.
        detPresupuestoVentas.Columns.Add(Lin)
        detPresupuestoVentas.Columns.Add(Codigo)
        detPresupuestoVentas.Columns.Add(Descripcion)
        detPresupuestoVentas.Columns.Add(Cantidad)
        detPresupuestoVentas.Columns.Add(PrecioventaBruto)
        detPresupuestoVentas.Columns.Add(PrecioventaNeto)
        detPresupuestoVentas.Columns.Add(PrecioventaNetoiva)
        detPresupuestoVentas.Columns.Add(Precioventalista)
        detPresupuestoVentas.Columns.Add(Exenta)
        detPresupuestoVentas.Columns.Add(Gravada)
        detPresupuestoVentas.Columns.Add(GravadaBruto)
        detPresupuestoVentas.Columns.Add(Eliminado)
        detPresupuestoVentas.Columns.Add(CodProducto)
        detPresupuestoVentas.Columns.Add(Iva)
        detPresupuestoVentas.Columns.Add(PorIva)
        detPresupuestoVentas.Columns.Add(PorDesc)
        detPresupuestoVentas.Columns.Add(costopromedio)
        detPresupuestoVentas.Columns.Add(UltimoCosto)
        detPresupuestoVentas.Columns.Add(Descuento)
        detPresupuestoVentas.Columns.Add(CodMoneda)
        detPresupuestoVentas.Columns.Add(PorceComi)

    End Sub

    Private Sub PresupuestoVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HabilitarBotones()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        OrdenPrioridad()
        If Me.Tag = 1 Then
            tipoPrecio = 1
            tipocliente = 1
        Else
            tipoPrecio = 2
            tipocliente = 2
        End If
        MakeTable()
        Me.cmdNuevo.Focus()
        Nuevo()
        TextBox2.ReadOnly = True
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub ImpPresupuesto(ByVal impresora As String, ByVal impresora2 As String)
        ImprimirPresupuestoEn(impresora, CLng(TextBox1.Text), canDecimales)
    End Sub

End Class
End Namespace
