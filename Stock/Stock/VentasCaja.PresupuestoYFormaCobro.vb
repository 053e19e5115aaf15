' Works the sales-counter form's price, budget-loading, ticket-printing and payment-form logic,
' mostly through form controls and form-level fields rather than parameters. SugerirPrecioLista
' fills detPrecio and writes a tax-inclusive suggested price to TxtMoneda32.
' CargarDetallebasePresupuesto and CargarFormaCobro share one pattern: each database row is copied
' into entry controls or shared fields, a no-argument Make… routine appends it to an in-memory
' table, and the inputs are cleared before the next row. MakeTableFormaCobro must have built
' dtFormaCobro before CargarFormaCobro or MakeDatasetFormaCobro run. Amounts are rounded with
' canDecimales or canDecimalesRedondeo as they stand when each step runs.
Imports BD.Datos
Imports System.Data.SqlClient
Imports MoModulo.MdBuscador
Imports System.Data
Imports System.Windows.Forms
Imports System.Object
Imports Funcion.Funciones
Imports Funcion.Fechas
Imports SentPC.sentDetallePC
Imports SentPresupuestoVenta.sentPresupuesto
Imports SentPrecioVenta.SentFormaCobro
Imports SentPrecioVenta.SentVuelto
Imports SentPrecioVenta.sentControlDeposito
Imports SentPrecioVenta.SentChequeVenta
Imports SentPrecioVenta.SentTarjeta
Imports SentPrecioVenta.SentNotaCreditoCliente
Imports SentPrecioVenta.SentVentas
Imports MetroFramework
Imports System.Drawing.Point
Imports SentPrecioVenta.SentProductoPrecio
Imports SentInventario.SentCosto
Imports TxtMoneda.TxtMoneda
Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries five match rules in order and keeps the first that finds a row of list CODIGO_LISTA.
    ''' Rule 1 needs the currency in TextBox6.Tag and the priority in TextBox14.Tag. Rule 2 needs
    ''' only the TextBox6.Tag currency. Rules 3 and 4 accept the TextBox15.Tag and TextBox16.Tag
    ''' currencies. Rule 5 accepts any currency. Rules 1 and 2 keep the stored price. Rules 3 to 5
    ''' convert it. If nothing matches, the price is 0.
    ''' </summary>
    Public Sub SugerirPrecioLista(codigo As Long, CODIGO_LISTA As Long)
        Dim a, b As Integer
        Dim c, d, e, f As Decimal
        Dim ds As DataSet
        Dim codmoneda As Long
        Dim CODIGO_LISTA_PRECIOS As Long
        CODIGO_LISTA_PRECIOS = CODIGO_LISTA
        ' detPrecio is a form-level field, so the price rows stay available to other members after
        ' this call.
        ds = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = ds.Tables("Table")
        c = 0
        b = 1
        ' b is the rule number. A match sets b to 5, and the increment at the bottom makes it 6,
        ' which ends the Do loop after the current pass.
        Do While b <= 5
            For a = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(a).Item("codmoneda")
                ' These run for every row before any rule is tested, so canDecimales and the rate
                ' boxes reflect the row being examined when a conversion uses them.
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                ' d holds the row's stored price, read back through txtPrecio. The conversion
                ' rules use it as their base.
                d = txtPrecio.Text
                Dim codListaPrecio As Decimal = detPrecio.Rows(a).Item("codlista")
                Select Case b
                    Case 1

                        If detPrecio.Rows(a).Item("codlista") = CODIGO_LISTA_PRECIOS And detPrecio.Rows(a).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(a).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                            c = txtPrecio.Text
                            b = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(a).Item("CODLISTA") = CODIGO_LISTA_PRECIOS And detPrecio.Rows(a).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                            c = txtPrecio.Text
                            b = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(a).Item("CODLISTA") = CODIGO_LISTA_PRECIOS And detPrecio.Rows(a).Item("codmoneda") = TextBox15.Tag Then
                            e = TxtMoneda1.Text
                            f = TxtMoneda24.Text
                            ' Converts by multiplying by TxtMoneda24 and dividing by TxtMoneda1.
                            ' For example, d = 20, f = 6 and e = 2 gives 60, rounded to
                            ' canDecimales. If TxtMoneda1 is 0, the division throws.
                            txtPrecio.Text = Math.Round(d * f / e, canDecimales)
                            c = txtPrecio.Text
                            b = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(a).Item("CODLISTA") = CODIGO_LISTA_PRECIOS And detPrecio.Rows(a).Item("codmoneda") = TextBox16.Tag Then
                            e = TxtMoneda1.Text
                            f = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(d * f / e, canDecimales)
                            c = txtPrecio.Text
                            b = 5
                            Exit For
                        End If

                    Case 5
                        ' Unlike the other rules, this one has no Exit For. When several rows of
                        ' the list match, the last one in detPrecio wins.
                        If detPrecio.Rows(a).Item("CODLISTA") = CODIGO_LISTA_PRECIOS Then
                            e = TxtMoneda1.Text
                            f = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(d * f / e, canDecimales)
                            c = txtPrecio.Text
                            b = 5
                        End If
                End Select
            Next
            b = b + 1
        Loop
        precioventalista = c
        Dim preciov, IVA As Decimal
        preciov = precioventalista
        ' The tax rate comes from TxtMoneda19 when CALCIVA is 0 and from TxtMoneda22 otherwise.
        If CALCIVA = 0 Then
            IVA = TxtMoneda19.Text
        Else
            IVA = TxtMoneda22.Text
        End If
        ' Adds tax as a percentage. A price of 100 with IVA 10 gives 100 + 1000/100 = 110, and
        ' that value is then rounded to canDecimales.
        c = preciov + ((preciov * IVA) / 100)
        c = Math.Round(c, canDecimales)
        TxtMoneda32.Text = c
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
    End Sub


    ''' <summary>
    ''' Maps function keys to buttons: F1 save, F2 print, F3 ticket, F5 draft, F4 collect. F1 fires
    ''' only while cmdGrabar has a caption.
    ''' </summary>
    Private Sub Ventas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 And Not cmdGrabar.Text = "" Then
            cmdGrabar_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F2 Then
            cmdImprimir_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            cmdImprimirTicket_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F5 Then
            cmdImpBorrador_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F4 Then
            ' TextBox13 holding 1 blocks F4 and shows the credit-invoice message instead of
            ' opening the collection.
            If TextBox13.Text = 1 Then
                Mensaje("No puede cobrar una factura a credito")
            Else
                cmdCobro_Click(Me, Nothing)
            End If
        End If
    End Sub
    Private Sub cmdImprimirTicket_Click(sender As System.Object, e As System.EventArgs) Handles cmdImprimirTicket.Click
        Dim informe As New SentInformes.Informes
        Dim Electronico As Integer
        ' TextBox1 holds the saved voucher number. Without it there is nothing to print.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", vbCritical, "Control de Acceso")
            Exit Sub
        Else
            Dim frm As New frmMensaje()
            frm.lblMensaje.Text = "Desea imprimir este Comprobante"
            frm.ShowDialog()
            ' A result of 6 is DialogResult.Yes, so printing only continues on a Yes answer.
            If frm.DialogResult = 6 Then
                Mensaje("Imprimiendo formato Ticket")
                nomImpresora = ""
                Try
                    ' Looks up the printer for this voucher type and this machine's IP. If several
                    ' rows come back, the last one read wins.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, ipMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch

                End Try


                ' An ELECTRONICO value that is NULL reads as 0, which selects the ordinary ticket.
                ' Any other value selects the electronic format.
                Electronico = sentFuncion.Validar_Tabla("ISNULL(ELECTRONICO,0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
                If Electronico = 0 Then
                    informe.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, canDecimales, EmpCodigo, "")
                Else
                    informe.ImprimirBoletaVentaElectronica(nomImpresora, Val(TextBox1.Text), SucCodigo, canDecimales, EmpCodigo, "")
                End If

            End If
            frm.Dispose()
        End If
    End Sub

    Private Sub Label51_Click(sender As System.Object, e As System.EventArgs) Handles Label51.Click

    End Sub

    Private Sub TxtMoneda6_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only while the form is in a save or modify-save mode with the button enabled and a
    ''' positive amount. It derives the unit price from the line amount.
    ''' </summary>
    Private Sub TxtMoneda6_Validated(sender As Object, e As EventArgs) Handles TxtMoneda6.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If Val(TxtMoneda6.Text) > 0 Then

                    ' Blank fields are set to 0 first so the Decimal conversions below do not fail
                    ' on empty text.
                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    If TxtMoneda30.Text.Length = 0 Then
                        TxtMoneda30.Text = 0
                    End If
                    If TxtMoneda29.Text.Length = 0 Then
                        TxtMoneda29.Text = 0
                    End If
                    If TxtMoneda4.Text.Length = 0 Then
                        TxtMoneda4.Text = 0
                    End If
                    Dim cant As Decimal
                    Dim precioBruto As Decimal
                    Dim descu As Decimal
                    cant = TxtMoneda3.Text
                    precioBruto = TxtMoneda6.Text
                    descu = TxtMoneda29.Text
                    ' porcenPrecio is a form-level field, so leaving this box also updates the
                    ' percentage that other members read.
                    porcenPrecio = TxtMoneda30.Text
                    If TxtMoneda6.Text.Length > 0 AndAlso cant <> 0 Then
                        ' Unit price is amount divided by quantity. For example, 110 over 4 gives
                        ' 27.5, rounded to canDecimales. A quantity of 0 skips the update and
                        ' leaves TxtMoneda4 as it is.
                        Dim aux As Decimal = Math.Round(precioBruto / cant, canDecimales)
                        TxtMoneda4.Text = aux
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda5_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    ''' <summary>
    ''' Mirrors TxtMoneda6_Validated for TxtMoneda5. CargarDetallebasePresupuesto puts the line
    ''' amount in TxtMoneda5 when the line's iva is 0 and in TxtMoneda6 otherwise.
    ''' </summary>
    Private Sub TxtMoneda5_Validated(sender As Object, e As EventArgs) Handles TxtMoneda5.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If Val(TxtMoneda5.Text) > 0 Then

                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    If TxtMoneda30.Text.Length = 0 Then
                        TxtMoneda30.Text = 0
                    End If
                    If TxtMoneda29.Text.Length = 0 Then
                        TxtMoneda29.Text = 0
                    End If
                    If TxtMoneda4.Text.Length = 0 Then
                        TxtMoneda4.Text = 0
                    End If
                    Dim cant As Decimal
                    Dim importeBruto As Decimal
                    Dim descu As Decimal
                    cant = TxtMoneda3.Text
                    importeBruto = TxtMoneda5.Text
                    descu = TxtMoneda29.Text
                    porcenPrecio = TxtMoneda30.Text
                    If TxtMoneda5.Text.Length > 0 AndAlso cant <> 0 Then
                        Dim aux As Decimal = Math.Round(importeBruto / cant, canDecimales)
                        TxtMoneda4.Text = aux
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs)
        ' A customer must be entered in TextBox2 before the search is opened.
        If TextBox2.Text.Length = 0 Then
            MsgBox("Para buscar otras ventas debe indicar el cliente!!!", vbCritical, "Control de Acceso")
            Exit Sub
        Else
            BuscarPresupuesto()
        End If
    End Sub
    Sub BuscarPresupuesto()
        ' Opens the search over PRESUPUESTOVENTAS joined to voucher types and customers. The
        ' chosen key comes back in Campo_clave_tablas, and 0 means nothing was picked.
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE  ", "CONVERT(VARCHAR(10), V.FECHAPRESUPUESTO, 103)", "V.CODPRESUPUESTO", _
                            "V.NUMPRESUPUESTO", "Buscar Presupuesto", _
                            "V.CODEMPRESA = ", "", "", _
                            "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", _
                            "ISNULL(C.NUMCEDULA,'')", "Cédula")

        If Not Campo_clave_tablas = 0 Then
            codventaBase = CLng(Campo_clave_tablas)
            CargarDetallebasePresupuesto()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the detail table from the stored lines of codventaBase. Each line is staged in the
    ''' entry controls, appended by MakeDataSet, and then cleared by limpiarDetalle.
    ''' </summary>
    Sub CargarDetallebasePresupuesto()
        limpiarDetalle()
        myDataSet = New DataSet()
        dr = sentVentas.drDetalle(codventaBase)
        MakeTable()
        Try
            While dr.Read()
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                ' Quantity and price are read back from the boxes after TextoSQL, so the Decimal
                ' values use the box's text form.
                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))
                Dim cantidad As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                Dim precioVentaBruto As Decimal = TxtMoneda4.Text
                ' The line amount goes to TxtMoneda6 when iva is positive and to TxtMoneda5
                ' otherwise. The other box is set to 0, matching the split the Validated handlers
                ' rely on.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(dr.Item("IMPORTELINEA"))
                Else
                    TxtMoneda5.TextoSQL(dr.Item("IMPORTELINEA"))
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))
                TxtMoneda28.TextoSQL(dr.Item("costopromedio"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                ' DESCUENTO is loaded into both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr.Item("DESCUENTO"))
                TxtMoneda21.TextoSQL(dr.Item("DESCUENTO"))
                ' Re-applies TxtMoneda23's own current text, because this row's data has no value
                ' for it.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' The reader is closed and the grid is rebuilt even if a row fails partway.
            dr.Close()
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    ' Moves the grid cursor to the last loaded line. When no lines exist, the
                    ' style and data source are cleared so the grid shows nothing.
                    Dim rowIndex As Integer = detVentas.Rows.Count - 1
                    Dim cell As New DataGridCell(rowIndex, 0)
                    dgDetalle.CurrentCell = cell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Try
    End Sub


    ''' <summary>
    ''' The permission check runs on every keypress. If the user lacks the price-change option, the
    ''' price and discount boxes become read-only.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim nKeyAscii As Short
        nKeyAscii = Asc(e.KeyChar)
        ModuloCodigo = "HABILITAR MODIFICAR PRECIO"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            TxtMoneda30.ReadOnly = True
            TxtMoneda29.ReadOnly = True
            TxtMoneda4.ReadOnly = True
            TxtMoneda6.ReadOnly = True
        End If
        ' Accepts digits, slash, backspace (8), Enter (13) and asterisk (42). A decimal separator
        ' is not in the list, so it is rejected. Enter moves focus to TxtMoneda29.
        If InStr("0123456789/" & Chr(8) & Chr(13) & Chr(42), Chr(nKeyAscii)) = 0 Then
            nKeyAscii = 0
        Else
            If nKeyAscii = 13 Then TxtMoneda29.Focus()
        End If
        If nKeyAscii = 0 Then e.Handled = True
    End Sub

    'Forma de Cobro
    Private Sub CargarFormaCobro()

        Dim dtFormaCobroVentas As System.Data.DataTable
        ' Loads the stored payment lines for the voucher numbered in TextBox1. They are matched
        ' through the CODINGRESO that CAJAFACTURASCOBRADAS records for that sale.
        dtFormaCobroVentas = sentVentas.DsRecorrerFormasCobro(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))

        ' dtFormaCobro must already exist, from MakeTableFormaCobro, because this Clear runs
        ' outside the Try.
        dtFormaCobro.Rows.Clear()
        LimpiarFormaCobro()

        Try
            ' importeIngresado totals every payment line converted to the sale's currency.
            importeIngresado = 0
            For i As Integer = 0 To dtFormaCobroVentas.Rows.Count - 1
                lineaCobro = dtFormaCobroVentas.Rows(i)("CODFORMACOBRO")
                codForCobro = dtFormaCobroVentas.Rows(i)("CODFORCOBRO")
                FormaCobro = dtFormaCobroVentas.Rows(i)("NUMFORCOBRO")
                codmoneda = dtFormaCobroVentas.Rows(i)("CODMONEDA")
                moneda = dtFormaCobroVentas.Rows(i)("MONEDA")
                DecimalMonedaCobro()
                cotizacion1.TextoSQL(CDec(dtFormaCobroVentas.Rows(i)("COTIZACION1")))
                cotizacion2.TextoSQL(CDec(dtFormaCobroVentas.Rows(i)("COTIZACION2")))
                importeFormaCobro.TextoSQL(CDec(dtFormaCobroVentas.Rows(i)("IMPORTEFORMACOBRO")))
                importeCobro = importeFormaCobro.Text
                ' Lines in the currency named in TextBox6 add their amount as is. Other lines are
                ' converted as amount times cotizacion1 divided by TxtMoneda1. For example, 20
                ' times 6 divided by 2 gives 60, rounded to canDecimalesRedondeo.
                If moneda = TextBox6.Text Then
                    importeIngresado = importeIngresado + Math.Round(importeCobro, canDecimalesRedondeo)
                Else
                    aux = cotizacion1.Text
                    importeAuxiliar = importeCobro * aux
                    aux = TxtMoneda1.Text
                    importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
                End If
                ' The shared fields set above, such as lineaCobro and codForCobro, are what
                ' MakeDatasetFormaCobro writes. If modificarFormaCobro is still True, it
                ' overwrites an existing row instead of appending.
                MakeDatasetFormaCobro()
                LimpiarFormaCobro()
            Next
            TxtMoneda38.TextoSQL(importeIngresado)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleFormaCobro()
        End Try

    End Sub

    Private Sub MakeTableFormaCobro()

        ' Linea is the primary key, so adding a second row with the same Linea makes Rows.Add
        ' throw. Rates and amounts are stored as text, exactly as shown in their boxes.
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()

        Dim columns(1) As DataColumn
        Dim column As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim column1 As DataColumn = New DataColumn("CodForCobro", GetType(Integer))
        Dim column2 As DataColumn = New DataColumn("FormaCobro", GetType(String))
        Dim column3 As DataColumn = New DataColumn("CodMoneda", GetType(Integer))
        Dim column4 As DataColumn = New DataColumn("Moneda", GetType(String))
        Dim column5 As DataColumn = New DataColumn("Cotizacion1", GetType(String))
        Dim column6 As DataColumn = New DataColumn("Cotizacion2", GetType(String))
        Dim column7 As DataColumn = New DataColumn("ImporteFormaCobro", GetType(String))

        dtFormaCobro.Columns.Add(column)
        columns(0) = column
        dtFormaCobro.PrimaryKey = columns

        dtFormaCobro.Columns.Add(column1)
        dtFormaCobro.Columns.Add(column2)
        dtFormaCobro.Columns.Add(column3)
        dtFormaCobro.Columns.Add(column4)
        dtFormaCobro.Columns.Add(column5)
        dtFormaCobro.Columns.Add(column6)
        dtFormaCobro.Columns.Add(column7)

    End Sub
    Private Sub MakeDatasetFormaCobro()
        Dim fila As DataRow
        Dim cant As Integer
        ' In modify mode, lineaCobro is used as a row position, not a Linea key value. The write
        ' also resets all four modify flags so the next call appends.
        If modificarFormaCobro = True Then
            dtFormaCobro.Rows(lineaCobro)("CodForCobro") = codForCobro
            dtFormaCobro.Rows(lineaCobro)("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(lineaCobro)("CodMoneda") = codmoneda
            dtFormaCobro.Rows(lineaCobro)("Moneda") = moneda
            dtFormaCobro.Rows(lineaCobro)("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(lineaCobro)("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(lineaCobro)("ImporteFormaCobro") = importeFormaCobro.Text
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            ' Rows.Add places the new row last, so position cant - 1 is the row just added.
            cant = dtFormaCobro.Rows.Count + 1
            fila = dtFormaCobro.NewRow
            fila.Item("Linea") = lineaCobro
            dtFormaCobro.Rows.Add(fila)

            dtFormaCobro.Rows(cant - 1)("CodForCobro") = codForCobro
            dtFormaCobro.Rows(cant - 1)("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(cant - 1)("CodMoneda") = codmoneda
            dtFormaCobro.Rows(cant - 1)("Moneda") = moneda
            dtFormaCobro.Rows(cant - 1)("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(cant - 1)("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(cant - 1)("ImporteFormaCobro") = importeFormaCobro.Text
        End If
    End Sub


End Class
End Namespace
