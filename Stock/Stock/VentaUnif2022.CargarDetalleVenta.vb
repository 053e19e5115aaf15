' Validates the budget (presupuesto) number typed on the sale form and loads that budget's lines
' into the sale detail. The Validated handler resolves the budget code into the shared field
' existeCompro. It then checks branch exclusivity, the advance-payment (anticipo) link, net/gross
' type, delivery note (remision), price type, currency, vendor and client status, and loads the
' detail through CargarDetalleVentaDT. CargarDetalleVenta reads the detail rows for existeCompro
' through a data reader, passes each row through the form's detail text boxes and appends it to
' detVentas before binding the grid, so existeCompro must already be set when it runs. Form-level
' fields such as tipoprecio, presuParaRemision and textomsj carry state between these steps.
Option Compare Text
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms.DataGrid
Imports stock.BD
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPresupuesto.Validated
        Dim CodPre As String
        ' Single quotes are doubled before the number is embedded in the SQL text; when no budget
        ' matches, CodPre comes back empty and "0" is passed to the branch check instead.
        CodPre = sentfuncion.ExecuteScalar("SELECT CODPRESUPUESTO FROM PRESUPUESTOVENTAS WHERE NUMPRESUPUESTO = '" & Me.TxtPresupuesto.Text.Replace("'", "''") & "'")
        ' This check runs before the CmdGrabar test, so a budget with products exclusive to
        ' another branch is rejected even when saving is disabled.
        If sentfuncion.verificarSiHayProductoBoutique(If(CodPre = "", "0", CodPre), SucCodigo) = True Then
            Mensaje("No puede estirar presupuestos que tienen productos exclusivos de otra sucursal")
            TxtPresupuesto.Focus()
            Exit Sub
        End If


        ' The budget is resolved only while saving is enabled; the client read-only and segment
        ' checks at the end run either way.
        If CmdGrabar.Enabled = True Then
            ' llevamos a definir el presupuesto en comprobante si TxtPresupuestoCompro.Tag = 0
            ' Y QUE TIPO DE COMPROBANTE
            If TxtPresupuestoCompro.Tag = 0 Then
                ' When no comprobante type is set yet (Tag 0), the comprobante handler is invoked
                ' directly so that Esp below has a value to filter on.
                TextBox19_Validated(Nothing, Nothing)
            End If

            ' An empty budget number unlocks the comprobante field and GroupBox2 so the sale can
            ' go on without a budget.
            If Me.TxtPresupuesto.Text = "" Then
                TxtPresupuestoCompro.ReadOnly = False : Me.GroupBox2.Enabled = True
                Exit Sub
            End If

            Dim Mon, MonPri As String
            Dim dsImp As New DataSet
            Dim Esp As Long
            Esp = CLng(Me.TxtPresupuestoCompro.Tag)
            ' The reset means a failed lookup leaves 0, which later produces the "ya fue
            ' facturado" message.
            existeCompro = 0

            'si nro anticipo<>0 es por q la venta es con anticipo
            If VentaConAnticipo = 1 Then
                'verificar que el presupuesto sea el mismo que el q se uso  
                'para la factura que se eligio en el campo de Nro de pedido anticipado
                existeCompro = sentfuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", Me.TxtPresupuesto.Text.Replace("'", "''"), CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & Esp & " " & vbCrLf & "AND ISNULL(CONANTICIPO, 0) = " & Math.Abs(Val(VentaConAnticipo)), True)
                ' With an advance, the lookup above does not require CODVENTAS to be null; the
                ' budget must instead already be linked to a sale (the invoiced advance), whose
                ' code is read here.
                Dim codfac As Long
                codfac = sentfuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", existeCompro, EmpCodigo, True)
                ' codfac 0 means there is no invoiced advance, so existeCompro is zeroed and the
                ' later "already invoiced" message also appears. Otherwise the advance percentage
                ' is read from that sale, with dots turned into commas before CDec.
                If codfac = 0 Then
                    existeCompro = 0
                    Mensaje("Este presupuesto no tiene un anticipo facturado")
                Else
                    'capturar el porcentaje anticipo del presupuesto 
                    PorcentajeAnticipo = CDec(sentfuncion.Descripcion_Tabla("PORCENTAJEANTICIPO", "VENTAS", "CODVENTA", CStr(codfac), EmpCodigo, True).Replace(".", ","))

                End If
            Else

                ' Without an advance, the budget must not be linked to any sale yet (CODVENTAS IS
                ' NULL). The extra conditions are appended to the company code passed in, so they
                ' become part of the helper's filter.
                existeCompro = sentfuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", Me.TxtPresupuesto.Text.Replace("'", "''"), CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & Esp & " AND CODVENTAS IS NULL" & vbCrLf & "AND ISNULL(CONANTICIPO, 0) = " & Math.Abs(Val(VentaAnticipo)), True)
            End If
            ' Para validar el tipo de venta neta
            facneta = CInt(sentfuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(existeCompro), EmpCodigo, True))
            ' For advance paths the price type comes from the budget itself and overwrites both
            ' tipoprecio and tipocliente, so the price-type comparison further down cannot fail on
            ' these paths.
            If VentaAnticipo Or VentaConAnticipo = 1 Then
                'si es anticipo o factura con anticipo el tipo de precio esta en el presupuesto
                tipoprecio = sentfuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(existeCompro), CStr(EmpCodigo), True)
                tipocliente = tipoprecio
            Else
                ' Budget and sale must agree on net type: facneta is the budget's TIPOVENTANETA
                ' and Tipoventaneta the sale's. For example, budget 1 with sale 0 is rejected,
                ' while equal values pass.
                If facneta = 1 And Tipoventaneta = 0 Then
                    Mensaje("Este Presupuesto es de tipo neto")
                    TxtPresupuesto.Text = ""
                    TxtPresupuesto.Focus()
                    Exit Sub
                ElseIf facneta = 0 And Tipoventaneta = 1 Then
                    Mensaje("Este Presupuesto es de tipo bruto")
                    TxtPresupuesto.Text = ""
                    TxtPresupuesto.Focus()
                    Exit Sub
                End If
            End If
            'VALIDAMOS EN SI TIENE PRESUPUESTO CON REMISION
            If existeCompro <> 0 Then
                Dim verificarEmision As Integer
                ' The key value closes the helper's quote itself and adds the company filter, and
                ' the trailing "--" turns the rest of the helper's SQL into a comment.
                verificarEmision = sentfuncion.Descripcion_Tabla("isnull(CONREMISION, 0)", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(existeCompro) & "' AND CODEMPRESA = " & EmpCodigo & " --", EmpCodigo, True)
                If verificarEmision > 0 Then 'tiene presupuesto con remision 
                    'verificamos si el presupuesto tiene remision 
                    presuParaRemision = sentfuncion.Descripcion_Tabla("isnull(CODREMISION, 0)", "REMISION", "CODPRESUPUESTO", CStr(existeCompro) & "' AND CODEMPRESA = " & EmpCodigo & " AND CODVENTA IS NULL --", EmpCodigo, True)
                    ' presuParaRemision holds the delivery note code as text. Val turns it into a
                    ' number, so an empty or non-numeric value counts as no delivery note.
                    If Val(presuParaRemision) > 0 Then 'tiene la remision 
                        'capturamos el detalle de la remision 
                        dtRemision.Rows.Clear()
                        ' dtRemision is replaced by the table returned here; an empty result stops
                        ' the validation.
                        dtRemision = sentVentas.dtDetalleRemision2(EmpCodigo, Val(presuParaRemision))
                        If dtRemision.Rows.Count = 0 Then
                            MsgBox("No se pudo cargar el detalle de la remision asociada, favor verificar")
                            TxtPresupuesto.Focus()
                            Exit Sub
                        Else
                            'mostramos la remision en la que se basa la factura 
                            Tb_numremision.Text = sentfuncion.Descripcion_Tabla("isnull(NUMREMISION, '')", "REMISION", "CODPRESUPUESTO", CStr(existeCompro) & "' AND CODEMPRESA = " & EmpCodigo & " AND CODVENTA IS NULL --", EmpCodigo, True)
                            ' The note number is displayed, while the Tag holds its numeric code.
                            Tb_numremision.Tag = Val(presuParaRemision)
                            Tb_numremision.Visible = True
                            Label49.Visible = True
                        End If
                    Else
                        ' CONREMISION is set but no uninvoiced delivery note exists for this
                        ' budget, so the budget is cleared and cannot be billed.
                        MsgBox("No se ha realizado la remision al presupuesto, favor verificar")
                        Me.TxtPresupuesto.Text = ""
                        Me.TxtPresupuesto.Focus()
                        Tb_numremision.Visible = False
                        Label49.Visible = False
                        Exit Sub
                    End If
                Else
                    ' A budget without a delivery note resets the shared field, so the detail
                    ' controls below are unlocked.
                    presuParaRemision = "0"
                End If

            End If
            'VALIDAMOS SI EL PRESUPUESTO CORRESPONDE A UN PRESUPUESTO CON REMISION 
            ' SI ES CON REMISION NO SE PUEDE AGREGAR PRODUCTOS 
            If Val(presuParaRemision) > 0 Then
                ' Lines of a budget with a delivery note come from that note, so manual editing of
                ' the grid, quantity, taxed amount and Volcar2 is switched off.
                DgDetalle.Enabled = False
                TxtCantidad.Enabled = False
                TxtDetalleGravada.Enabled = False
                Me.Volcar2.Enabled = False
            Else
                DgDetalle.Enabled = True
                TxtCantidad.Enabled = True
                TxtDetalleGravada.Enabled = True
                Me.Volcar2.Enabled = True
            End If
            If existeCompro = 0 Then
                Mensaje("Este Presupuesto ya fue facturado")
                TxtPresupuesto.Text = ""
                TxtPresupuesto.Focus()
            Else
                TxtCodPresupuesto.Tag = existeCompro
                ' This passes when the sale's price type equals the budget's TIPOPRECIO, and
                ' always on advance paths, since tipoprecio was just copied from the budget.
                If tipoprecio = sentfuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(existeCompro), CStr(EmpCodigo), True) _
                    Or (VentaAnticipo Or VentaConAnticipo = 1) Then
                    ' q el tipo de precio sea el mismo que tiene el presupuesto o si es anticipo PUEDES DARLE DE FACTURAR 
                    Mon = sentfuncion.Validar_Tabla("CODMONEDA", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(existeCompro), CStr(EmpCodigo), True)
                    ' Mon is the budget's currency code and MonPri the code of the currency number
                    ' shown as the sale's main currency; both must be equal.
                    MonPri = sentfuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TxtMonedaPrincipal.Text.Trim.Replace("'", "''"), EmpCodigo, True)
                    If Mon = MonPri Then
                        AsignarDataBindsPresupuesto(existeCompro)
                        ' Credit invoices (FCRE) to client number 10000 are refused after the
                        ' budget bindings are applied.
                        If Me.TxtTipoComprobante.Text.Trim = "FCRE" And Val(Me.TxtCliente.Text) = 10000 Then
                            Mensaje("No esta permitido una FCRE a un cliente sin nombre")
                            Me.TxtTipoComprobante.Focus()
                            Exit Sub
                        End If

                        'Para que los Vendedores de Cancha ni otro no facturen a Clientes que no son de ellos sino del Mostrador
                        Dim codVendedor As Integer = 0
                        Dim codnumvendedor As String = ""
                        codVendedor = sentfuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", Me.TxtCliente.Text.Replace("'", "''"), EmpCodigo, True)
                        codnumvendedor = sentfuncion.Validar_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Me.TxtVendedor.Tag, EmpCodigo, True)
                        ' Only the number of the form's vendor is tested: number 70 with
                        ' ModalidadPago 1 blocks the sale and resets the form through Nuevo.
                        If codnumvendedor = "70" And ModalidadPago = 1 Then
                            Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
                            Nuevo()
                            Exit Sub
                        End If

                        ' ESTADOCLIENTE 0 is treated as active; any other value shows the inactive
                        ' message.
                        If sentfuncion.Validar_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", Me.TxtCliente.Tag, CStr(EmpCodigo), True) = 0 Then

                            CargarDatos = True
                            ' Only plain sales load the detail here. Advance sales skip it, and
                            ' invoices with an advance load it in the second block below.
                            If VentaAnticipo = False And VentaConAnticipo = 0 Then
                                'Llenando el DataGridan
                                CargarDetalleVentaDT()
                                'Inhabilitando el Precio'
                                TxtProductoPrecio.ReadOnly = True
                            End If
                            'Calculando saldo de Cliente'
                            Saldocliente()
                            ' The credit limit is read by client number, while the status check
                            ' uses the client code held in the Tag.
                            LimiteCredito = sentfuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", Me.TxtCliente.Text.Replace("'", "''"), CStr(EmpCodigo), True)
                            TxtProducto.Focus()
                        Else
                            Mensaje("Cliente Inactivo Consulte al Aministrador!!!")
                            TxtCliente.Focus()
                            Exit Sub
                        End If
                    Else
                        Mensaje("La moneda del Presupuesto no coincide con la moneda predeterminada de la venta ..... Verifique")
                        TxtPresupuesto.Text = ""
                        TxtPresupuesto.Focus()
                        Exit Sub
                    End If
                    ' This block runs again after the first one succeeds, repeating the status
                    ' check and credit limit read without Saldocliente. Its detail load fires only
                    ' when VentaAnticipo is False and VentaConAnticipo is 1, so each path loads
                    ' the detail at most once.
                    If sentfuncion.Validar_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", Me.TxtCliente.Tag, CStr(EmpCodigo), True) = 0 Then

                        CargarDatos = True
                        If VentaAnticipo = False And VentaConAnticipo = 1 Then
                            'Llenando el DataGridan
                            CargarDetalleVentaDT()
                            'Inhabilitando el Precio'
                            TxtProductoPrecio.ReadOnly = True
                        End If
                        LimiteCredito = sentfuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", Me.TxtCliente.Text.Replace("'", "''"), CStr(EmpCodigo), True)
                        TxtProducto.Focus()
                    Else
                        Mensaje("Cliente Inactivo Consulte al Aministrador!!!")
                        TxtCliente.Focus()
                        Exit Sub
                    End If
                Else
                    ' A price-type mismatch clears the budget but does not exit, unlike the other
                    ' rejections, so the client checks below still run.
                    Mensaje("Comprobante de Presupuesto no corresponde al tipo de Cliente en la venta")
                    TxtPresupuesto.Text = ""
                    TxtPresupuesto.Focus()
                End If

            End If
        End If
        ' Client "9999" stays editable; any other client number is locked once this handler runs.
        If Me.TxtCliente.Text = "9999" Then
        Else
            Me.TxtCliente.ReadOnly = True
        End If
        If Me.TxtCliente.Text.Length <> 0 Then
            Dim CodRubro As Integer = 0
            ' The segment is looked up by the client code in the Tag. A result of 0 (no segment or
            ' no match) reopens client loading through CargarCliente(1).
            CodRubro = sentfuncion.Validar_Tabla("CODRUBROCLIENTE", "CLIENTES", "CODCLIENTE", Me.TxtCliente.Tag, EmpCodigo, True)
            If CodRubro = 0 Then

                MsgBox("Debe Asignar un Segmento para continuar con la venta", MsgBoxStyle.OkOnly, Nothing)
                CargarCliente(1)
            Else

            End If

        Else
        End If
    End Sub

    ''' <summary>
    ''' Each reader row is turned into one grid line by filling the detail text boxes and appending
    ''' them. Rows whose saved list price is below the product's current price are collected in
    ''' textomsj.
    ''' </summary>
    Public Sub CargarDetalleVenta()

        LimpiarDetalle()
        ' drVentas reads the detail of the budget in existeCompro for the current company and
        ' branch; the Finally block closes it.
        drVentas = sentVentas.drDetallePresupuesto(existeCompro, EmpCodigo, SucCodigo)
        MakeTable()
        Try
            ' textomsj is reset for each load and gets its header text only when the first product
            ' is flagged.
            textomsj = ""
            Do While drVentas.Read
                Me.TxtProducto.Text = drVentas("CODIGOBARRA")
                Me.TxtProductoDescripcion.Text = drVentas("DESPRODUCTO")
                Me.TxtCantidad.TextoSQL(drVentas("CANTIDADVENTA"))
                Dim Resultado, TxtCantidadN As Decimal
                TxtCantidadN = CDec(TxtCantidad.Text)
                Me.TxtProductoPrecio.TextoSQL(drVentas("PRECIOVENTABRUTO"))
                Resultado = CDec(TxtProductoPrecio.Text)
                Dim precio, codigoIva As Long
                Dim precioseguroN As Decimal, monedaseguro As Long
                ' The line total (price × quantity) goes to the taxed column when the row's IVA is
                ' above 0, otherwise to the exempt column. For example, price 50, quantity 3 and
                ' IVA 10 give gravada 150 and exenta 0.
                If drVentas("iva") > 0 Then
                    TxtDetalleExenta.Text = 0
                    TxtDetalleGravada.TextoSQL(Resultado * TxtCantidadN)
                Else
                    TxtDetalleExenta.TextoSQL(Resultado * TxtCantidadN)
                    TxtDetalleGravada.Text = 0

                End If
                precioventalista = drVentas("precioventalista")

                ' The current price depends on the price type: 1 uses the wholesale price and
                ' currency, any other value the retail ones, rounded to canDecimales.
                If tipoprecio = 1 Then ' CLIENTE MAYORISTA
                    precioseguroN = Math.Round(CDec(drVentas("preciomayorista")), canDecimales)
                    monedaseguro = drVentas("monedapreciomayorista")

                Else ' CLIENTE MINORISTA
                    precioseguroN = Math.Round(CDec(drVentas("preciominorista")), canDecimales)
                    monedaseguro = drVentas("monedapreciominorista")

                End If
                ' Only a price in another currency is converted and then has IVA added. For
                ' example, a converted price of 200 with IVA 10 becomes 200 + 20 = 220.
                If monedaseguro <> TxtMonedaPrincipal.Tag Then
                    precioseguroN = sentfuncion.calcular_precio(Str(precioseguroN), monedaseguro, CLng(TxtMonedaPrincipal.Tag), EmpCodigo)
                    precioseguroN = Math.Round(precioseguroN, canDecimales) + Math.Round((Math.Round(precioseguroN, canDecimales) * drVentas("iva")) / 100, canDecimales)
                End If

                ' A saved list price below the current price flags the product. For example, list
                ' 210 against 220 appends the barcode to textomsj, while equal or higher prices
                ' pass.
                If precioventalista < precioseguroN Then
                    If textomsj.Trim.Length = 0 Then
                        textomsj = "No puede facturar porque el precio de este(os) producto(s) ha cambiado: "
                    End If
                    textomsj = textomsj & " " & Me.TxtProducto.Text.Trim
                End If

                Me.TxtProductoDescripcion.Tag = drVentas("codmoneda")
                ' precio holds the product code here, used to look up the product's IVA code.
                precio = drVentas("codproducto")
                codigoIva = sentfuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", CStr(precio), CStr(EmpCodigo), True)
                Me.TxtMoneda20.Text = sentfuncion.Descripcion_Tabla("COHEFICIENTE", "IVA", "CODIVA", CStr(codigoIva), EmpCodigo, True)
                ' Dots become commas so the coefficient matches the comma-decimal format used for
                ' the advance percentage above.
                Me.TxtMoneda20.Text = Me.TxtMoneda20.Text.Replace(".", ",")
                Me.TxtMoneda18.Text = drVentas("costoultimo")
                Me.TxtMoneda19.Text = drVentas("IVA")
                Me.TxtMoneda21.Text = drVentas("DESC")
                Me.TxtMoneda30.Text = drVentas("costopp")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                costopro = CDec(Me.TxtMoneda30.Text)
                ' For a product in another currency, the average cost is multiplied by
                ' TxtMoneda15, divided by TxtCotizacion1 and adjusted to canDecimales. For
                ' example, cost 10 with 7000 and 1 gives 70000.
                If TxtProductoDescripcion.Tag <> TxtMonedaPrincipal.Tag Then
                    costopro = sentfuncion.Ajuste(costopro * CDec(TxtMoneda15.Text) / CDec(TxtCotizacion1.Text), canDecimales)
                End If
                TxtMoneda30.Text = costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                ' The row is built from the text boxes just filled, so it must run before
                ' LimpiarDetalle clears them for the next reader row.
                MakeDataSetVistaSet()
                LimpiarDetalle()

            Loop
        Finally
            ' Because this runs in Finally, the reader is closed even if a conversion throws
            ' mid-loop, and the grid is still styled and bound with the rows read so far.
            drVentas.Close()
            MakeDataStyleConColor()
            If detVentas.Rows.Count <> 0 Then
                Me.DgDetalle.DataSource = detVentas
                ' Selects the last appended row. With no rows, the styles and data source are
                ' cleared instead, so the grid shows nothing.
                Dim i As Integer = detVentas.Rows.Count - 1
                Dim C As New DataGridCell(i, 0)
                Me.DgDetalle.CurrentCell = C
            Else
                Me.DgDetalle.TableStyles.Clear()
                Me.DgDetalle.DataSource = Nothing
            End If
        End Try
    End Sub
End Class
End Namespace
