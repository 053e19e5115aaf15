' Handles part of the sales entry form: salesperson validation, arrow-key navigation, the
' cash/credit and two-state toggles, stock and discount checks for a line's quantity,
' configuration loading, invoice printing and product lookup. Most handlers act only while
' cmdGrabar is enabled, so they do nothing when the form is not editing. Toggles are mirrored into
' hidden text boxes (TextBox8, TextBox11, TextBox13), whose TextChanged handlers set the controls
' back. The cash/credit handlers rewrite every detVentas row through RecalcularPresupuesto,
' guarded by the recalculo flag. The shared dr reader field is reused by each database read here,
' and each read closes it.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Validation runs only while the form is editing; an empty code shows a message and leaves
        ' the label and commission unchanged.
        If cmdGrabar.Enabled = True Then
            If (TextBox7.Text.Trim.Length = 0) Then
                Mensaje("Debe ingresar el Código de Vendedor")
                Exit Sub
            End If
            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            ' Validar_Tabla's result is kept in Tag; zero is treated as "not found", so the
            ' description and commission are loaded only for an existing code.
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, "")
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            Else
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                ' The salesperson's commission percentage is kept in the form-wide comision field.
                comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter (13) moves focus to the save button.
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            cmdGrabar.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CheckBox1.Checked = True Then
            ' The checkbox state is mirrored into TextBox8 and Estado as 1 or 0;
            ' TextBox8_TextChanged sets it back, so either side can drive the other.
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Any value other than 1, including empty text (Val gives 0), unchecks the box.
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()

        End Select
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' The choice is written to TextBox11 only while editing and before any detail line exists;
        ' once lines are loaded, a message is shown instead when the button caption shows a save
        ' or save-modification state.
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            ' RadioButton4 is the inverse of RadioButton3: checked gives 0, unchecked gives 1.
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            ' recalculo = 2 marks prices as already in cash form, so reselecting cash does not
            ' strip the credit surcharge a second time.
            If RadioButton1.Checked = True And recalculo <> 2 Then
                TextBox13.Text = 0
                ' The flag is set before the row check, so with no detail lines cash is recorded
                ' without any recalculation.
                recalculo = 2
                If Not detVentas.Rows.Count = 0 Then
                    ' Rows are converted back to cash prices, then the payment condition is reset
                    ' and code "001" is applied by running TextBox24_Validated directly.
                    RecalcularPresupuesto()
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox24.Text = "001"
                    TextBox24_Validated(Nothing, Nothing)
                End If

                ' With no payment form chosen (Tag 0), the user is sent to TextBox28 to enter one.
                If TextBox28.Tag = 0 Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Enabled = True
                    TextBox28.Focus()
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            ' recalculo = 1 marks prices as already in credit form, so the surcharge is added only
            ' once per switch.
            If RadioButton2.Checked = True And recalculo <> 1 Then
                TextBox13.Text = 1
                If Not detVentas.Rows.Count = 0 Then
                    ' A blocked or non-credit customer gets TextBox13 reset to 0, which
                    ' TextBox13_TextChanged turns back into the cash selection.
                    If bloqueado = 1 Then
                        MsgBox("Este cliente no puede facturar credito", vbInformation, "Cliente bloqueado")
                        TextBox13.Text = 0
                        Exit Sub
                    End If
                    If clientecredito = 0 Then
                        MsgBox("Este cliente no es cliente a credito", vbInformation, "Cliente a credito")
                        TextBox13.Text = 0
                        Exit Sub
                    Else
                        ' Rows get the credit surcharge, then payment code "002" is applied
                        ' through TextBox24_Validated.
                        RecalcularPresupuesto()
                        recalculo = 1
                        TextBox28.Text = ""
                        TextBox28.Tag = 0
                        Label56.Text = ""
                        TextBox24.Text = "002"
                        TextBox24_Validated(Nothing, Nothing)
                    End If

                Else
                    ' With no detail lines, the credit state is recorded without recalculation or
                    ' customer checks, and focus moves to TextBox2.
                    recalculo = 1
                    TextBox2.Focus()
                    Exit Sub
                End If

            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Rewrites price, discount, IVA and taxable amounts of every detVentas row for the current
    ''' cash/credit choice, then refreshes totals with MakeTotales.
    ''' </summary>
    Sub RecalcularPresupuesto()
        Dim Imponible As Decimal
        Dim Gravada As Decimal
        Dim PrecioVentaBruto As Decimal
        Dim Cantidad As Decimal
        Dim PorDesc As Decimal
        Dim DescImporte As Decimal
        Dim i As Integer
        Dim poriva As Decimal
        Dim Neto As Decimal

        Dim precioventasinrecargo As Decimal
        Dim importerecargo As Decimal

        If cmdGrabar.Enabled = False Then Exit Sub
        For i = 0 To detVentas.Rows.Count - 1
            Cantidad = detVentas.Rows(i).Item("cantidad")
            PorDesc = detVentas.Rows(i).Item("PorDesc")
            precioventasinrecargo = detVentas.Rows(i).Item("precioventabruto")
            ' Credit adds the surcharge percentage: price 100 with PORCENRECARGOCREDITO 10 becomes
            ' 110.
            If RadioButton2.Checked = True Then
                importerecargo = (precioventasinrecargo * PORCENRECARGOCREDITO) / 100
                precioventasinrecargo = precioventasinrecargo + importerecargo
            End If
            If RadioButton1.Checked Then
                ' Cash removes it as the inverse: 110 × 10 / 110 = 10, so 110 becomes 100 again
                ' rather than 99 (which subtracting 10% of 110 would give).
                importerecargo = (precioventasinrecargo * PORCENRECARGOCREDITO) / (100 + PORCENRECARGOCREDITO)
                precioventasinrecargo = precioventasinrecargo - importerecargo
            End If

            PrecioVentaBruto = precioventasinrecargo
            ' Per-unit discount and a per-line amount (unit price × quantity × PorDesc) are each
            ' rounded to canDecimales; e.g. price 110, PorDesc 5, quantity 2 gives 5.5 per unit
            ' and 11 for the line, stored in "Descuento".
            DescImporte = (PrecioVentaBruto * PorDesc) / 100
            DescImporte = Math.Round(DescImporte, canDecimales)
            Gravada = (Cantidad * PrecioVentaBruto * PorDesc) / 100
            Gravada = Math.Round(Gravada, canDecimales)

            detVentas.Rows(i).Item("precioventabruto") = PrecioVentaBruto
            detVentas.Rows(i).Item("Descuento") = Gravada
            detVentas.Rows(i).Item("precioventaneto") = PrecioVentaBruto - DescImporte

            ' Neto is recomputed from the updated row price minus the percentage typed in
            ' TxtMoneda17, so it replaces the PrecioVentaNeto written just above; CDec fails if
            ' that box holds non-numeric text.
            Neto = CDec(detVentas.Rows(i)("PrecioVentaBruto")) - Math.Round(CDec(detVentas.Rows(i)("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)
            Imponible = Cantidad * Neto

            If CDec(detVentas.Rows(i).Item("PorIva")) > 0 Then
                ' For taxed rows IVA is treated as included in the price: Neto 110 at PorIva 10
                ' becomes 100, and iva is quantity × 100 × 10 / 100.
                Neto = Math.Round(Neto / (1 + (CDec(detVentas.Rows(i).Item("PorIva")) / 100)), canDecimales)
                poriva = (Cantidad * Neto * CDec(detVentas.Rows(i).Item("poriva"))) / 100
                detVentas.Rows(i).Item("iva") = poriva
                detVentas.Rows(i).Item("Gravada") = Imponible
            Else
                ' Untaxed rows put the taxable amount in Exenta and leave iva and Gravada as they
                ' were.
                detVentas.Rows(i).Item("Exenta") = Imponible
            End If
            detVentas.Rows(i).Item("PrecioVentaNeto") = Neto
        Next
        MakeTotales()
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' Value 1 selects RadioButton3; anything else, including empty text, selects RadioButton4.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' Value 1 selects credit (RadioButton2); anything else selects cash, which in turn fires
        ' those buttons' handlers.
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' Enter inside the group box moves focus to TxtMoneda14.
        If key = 13 Then
            TxtMoneda14.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Sub CargarVentasConfig()

        Try
            ' Reads the company's sales settings into form-wide fields; with several rows the last
            ' one wins, and any read error is ignored, leaving the previous values in place.
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                End While
            Catch

            Finally
                ' The reader is closed even if reading a column fails.
                dr.Close()
            End Try

        Catch

        End Try


    End Sub


    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up and Down arrows move between neighbouring fields; the other handlers below
                ' follow the same pattern.
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()

        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox24.Focus()

        End Select
    End Sub
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Both arrow keys go to TextBox26, so arrows do not change the NumericUpDown value
                ' from here.
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        Dim sucursal As String
        Dim suc As Integer
        Dim cantVenta As Decimal
        Dim cant As Decimal
        Dim cantTotal As Decimal
        Dim cantidad As Decimal
        Dim actualizarStock As Long
        Dim cantSuc As Decimal

        ' An empty quantity is turned into 0 so the Decimal conversion further down does not fail.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        ' The branch option gives both the branch id passed to the stock query (17 or 18) and the
        ' code compared with each row's SUC ("001" or "002").
        If RadioButton5.Checked Then
            suc = 17
            TextBox27.Text = "001"
        ElseIf RadioButton6.Checked Then
            suc = 18
            TextBox27.Text = "002"
        End If

        ' While EstadoDetalle is 0, a product code already present for the chosen branch clears
        ' the entry fields and stops.
        For i As Integer = 1 To detVentas.Rows.Count
            sucursal = detVentas.Rows(i - 1).Item("SUC")
            If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(i - 1).Item("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 0 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If

            If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And sucursal = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 0 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If
        Next
        ' Stock for the product at the chosen branch; TextBox9.Tag holds the product key.
        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), suc)

        cantSuc = TxtMoneda3.Text
        actualizarStock = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")

        ' Stock is checked only for products whose ACTUALIZARSTOCK flag is 1.
        If actualizarStock = 1 Then
            While (dr.Read())
                cantVenta = dr("cantidad")
                ' cant is the shortfall: requesting 5 with 3 in stock gives 2; with negative stock
                ' the whole requested amount counts as shortfall.
                If cantVenta < 0 Then
                    cant = cantSuc
                Else
                    cant = cantSuc - cantVenta
                End If
                If StockNegativo = 0 Then
                    ' With negative stock disallowed, a shortfall at branch 17 needs user
                    ' confirmation and then a supervisor login before it is accepted.
                    If cant > 0 And suc = 17 Then
                        confirmarVentaMercaderiaStockNegativo(cant)
                        If sino = "NO" Or sino = "" Then
                            TxtMoneda3.Focus()
                            dr.Close()
                            Exit Sub
                        End If

                        Using k As New AccesoModificar
                        k.ShowDialog()
                        ' k.Tag True means the login dialog was accepted; the user code in
                        ' k.TextBox2.Tag must then have the "Facturar Negativo" menu permission.
                        If k.Tag = True Then
                            ModuloCodigo = "Facturar Negativo"
                            If sentFuncion.Entrar_OpciondeMenu(k.TextBox2.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                                MsgBox("Acceso Denegado... Usted no puede Autorizar esta Operacion Verifique con el Administrador !!!", MsgBoxStyle.Critical, "Control de Acceso")
                                TextBox9.Focus()
                                dr.Close()
                                Exit Sub
                            Else
                                ' The approved negative amount and the approving user's code and
                                ' name are kept on the form.
                                TxtMoneda38.Text = cant
                                TextBox30.Tag = k.TextBox2.Tag
                                TextBox30.Text = Principal.funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", TextBox30.Tag, EmpCodigo)
                            End If
                        Else
                            TextBox9.Focus()
                            dr.Close()
                            Exit Sub
                        End If
                        End Using
                    Else
                        ' Otherwise only warnings are shown (no stock, or not enough stock) and
                        ' the method carries on.
                        If cantVenta <= 0 Then
                            MsgBox("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                        Else
                            If TxtMoneda3.Text > cantVenta Then
                                MsgBox("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                            End If
                        End If
                    End If
                Else
                    ' With negative stock allowed, exceeding stock only asks for confirmation;
                    ' refusing moves focus back without stopping the method.
                    If TxtMoneda3.Text > cantVenta Then
                        confirmarVentaMercaderiaSinStock()
                        If sino = "NO" Or sino = "" Then
                            TextBox9.Focus()
                        End If
                    End If
                End If

            End While
        End If
        dr.Close()

        ' The discount setup below runs only when the quantity reaches the product's CANTIDAD
        ' value; below it the method ends.
        cantidad = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        If cantSuc < cantidad Then Exit Sub
        cantTotal = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

        Dim codFamilias As Long
        Dim codLinea As Long
        Dim codRubro As Long
        Dim porcentajedescuento As String
        codFamilias = Principal.funcion.Validar_Tabla("CODFAMILIA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
        codLinea = Principal.funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
        codRubro = Principal.funcion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
        ' The default discount is the percentage set on the product's line.
        porcentajedescuento = Principal.funcion.Descripcion_Tabla("PORCENTAJEDESCUENTO", "LINEA", "CODLINEA", codLinea, EmpCodigo)

        If diapromo <> 0 Then
            ' On a promotion day (diapromo not 0), a promotion matching family, line or group
            ' replaces it; this method only sets promo to 1 and never clears it.
            porcentajeDescuentopromo = sentVentas.Promocion(codFamilias, codLinea, codRubro)
            If porcentajeDescuentopromo <> "0" Then
                promo = 1
            End If
        End If

        If promo = 0 Then
            TxtMoneda29.Text = porcentajedescuento
            ' The chosen percentage is written into TxtMoneda29 and passed to its TextoSQL method.
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Else
            TxtMoneda29.Text = porcentajeDescuentopromo
            porcentajeDescuentopromo = TxtMoneda29.Text
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If
    End Sub

    ''' <summary>
    ''' Shows a yes/no dialog and leaves the trimmed, upper-cased answer in sino; callers treat "NO"
    ''' or an empty answer as refusal. The Decimal shortfall becomes a Long here, so 2.5 is shown as
    ''' 2.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaStockNegativo(ByVal cantidadNegativo As Long)
        Dim c As New frmMensajeSiNo
        ' sino is cleared first so that closing the dialog without an answer reads as refusal.
        sino = ""
        c.TextBox19.Focus()
        c.Text = "ADVERTENCIA"
        c.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        c.Label1.Text = "DESEA FACTURAR " & cantidadNegativo & " EN NEGATIVO DE TODOS MODOS? "
        c.ShowDialog()
        sino = c.TextBox19.Text.Trim.ToUpper
        c.Dispose()
    End Sub

    Private Sub ImprimirComprobante()
        Dim c As New frmMensaje

        ' The printer name is looked up only once and then kept in nomImpresora; with several rows
        ' the last one wins, and lookup errors leave it empty.
        If nomImpresora = "" Then
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    While dr.Read
                        nomImpresora = dr("impresora")
                    End While
                Catch
                Finally
                    dr.Close()
                End Try

            Catch

            End Try
        End If

        ' With no printer found, nothing is printed.
        If nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")
            Exit Sub
        Else
            Impfactura(nomImpresora)
        End If

    End Sub

    Sub Impfactura(ByVal nomImpresora As String)
        Dim ruta As String
        Dim rutareport As String
        Dim sist As New Funcion.Sistema
        Dim c As New SentInformes.Informes

        ' When the application runs from a "bin" folder, its parent is used, e.g. "C:\App\bin"
        ' becomes "C:\App", so the .rpt and .xsd files are found beside the project.
        ruta = sist.AppPath(False)
        Try
            Dim rut As String = ruta.Substring(ruta.Length - 3, 3)
            If rut = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
        Finally
        End Try

        rutareport = ruta

        ' The report file name comes from nombrereport; Load fails if that file is missing.
        rutareport = rutareport & "\" & nombrereport & ".rpt"
        Dim reportFac As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        reportFac.Load(rutareport)
        ruta = ruta & "\" & "DsBalance.xsd"
        ' Me.Tag 1 selects the page layout; any other value selects the continuous layout, which
        ' also receives TxtMoneda10's base amount.
        If Me.Tag = 1 Then
            reportFac.SetDataSource(c.impFacturaNuevoFormato(ruta, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        Else
            reportFac.SetDataSource(c.impFacturaNuevoFormatoContinuo(ruta, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas, TxtMoneda10.TxtMonedaBase))
        End If

        reportFac.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy, with page range 0 to 0 meaning all pages, then releases the
        ' report.
        reportFac.PrintToPrinter(1, False, 0, 0)
        reportFac.Close()
        reportFac.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Sub buscar()
        ' Opens the product search, then binds TextBox9 to the barcode of the chosen product key;
        ' a cancelled search leaves the key at 0.
        Dim DtBuscador As New DataSet
        buscar_producto()
        ' Existing bindings are removed first because binding Text a second time raises an error.
        TextBox9.DataBindings.Clear()
        DtBuscador.Dispose()
        DtBuscador.Clear()
        DtBuscador = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", DtBuscador, "Table.NUMCODIGO"))
    End Sub

    Sub buscar_producto()
        Dim fm As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        ' The key is reset to 0 so a cancelled search does not reuse the previous product.
        Campo_clave_tablas = 0
        ' These shared fields set the column, description expression, code column and joined
        ' tables used by the search dialog.
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        fm.sentencia_where = "P.CODEMPRESA = "
        fm.Text = "Producto"
        fm.ShowDialog()
        If fm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado_ As parametros = fm.ResultadoBusqueda
            ' Only an OK result stores the chosen product key.
            Campo_clave_tablas = resultado_.CodBuscar
        End If
        fm.Dispose()
    End Sub

End Class
End Namespace
