' Supports a quote form that prices products in a chosen currency, covering product and quote
' searches, stock checks, price suggestion, customer balance, printing and window layout. Each
' lookup resets or fills Campo_clave_tablas, and the caller treats a nonzero value as a selection
' before copying key, number and description into its text boxes. CargarPresupuestoConfig must run
' before quantities are validated, because its StockNegativo value picks between blocking a sale
' and offering a partial or unstocked one. SugerirPrecio writes its result into TxtMoneda4, and
' saldoclienteSoloFacturayPagare accumulates into totalsaldo. Option Compare Text makes string
' comparisons, such as those against "SI", ignore case.
Option Compare Text

Imports Funcion
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    ''' <summary>
    ''' Supplies the invoice and pagare balance readers used by saldoclienteSoloFacturayPagare.
    ''' </summary>
    Private ReadOnly SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Private ReadOnly sentdetpc As SentDetallePc.DetPc

    ''' <summary>
    ''' Price rows of the product last passed to SugerirPrecio; they stay in this field after the
    ''' call returns.
    ''' </summary>
    Private detPrecio As DataTable
    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Private totalsaldo As Decimal
    ''' <summary>
    ''' ControlLimite and StockNegativo come from the configuration row, and StockNegativo = 0 means
    ''' branch stock must cover the entered quantity.
    ''' </summary>
    Private ControlLimite As Integer
    Private StockNegativo As Integer
    ''' <summary>
    ''' When porcen is greater than zero, ImprimirPresupuesto asks for the discount confirmation
    ''' before printing.
    ''' </summary>
    Private porcen As Decimal

#End Region

#Region "Configuraciones"
    ''' <summary>
    ''' Loads the company's quote settings into form fields; any exception is ignored, so the fields
    ''' keep their previous values when the query or a conversion fails.
    ''' </summary>
    Public Sub CargarPresupuestoConfig()

        Try
            dr = sentPresupuestoVenta.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                ' Every returned row is read, so with several configuration rows the last one
                ' wins, and with none the fields are left untouched.
                While dr.Read
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    VencimientoFactura = dr.Item("VencimientoFactura")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                End While

            Catch ex As Exception
            Finally
                ' Runs in Finally, so the reader is closed even when a column conversion throws
                ' part way through the row.
                dr.Close()
            End Try

        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "Metodos de Flechas"


    ''' <summary>
    ''' Up and Down move focus between TxtMoneda4, TxtMoneda5 and TxtMoneda6, giving arrow
    ''' navigation through the column of amount boxes.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        'codigo para detectar el cursor de flecha hacia arriba y abajo
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Same arrow navigation for the date box, between TextBox4 and TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        'codigo para detectar el cursor de flecha hacia arriba y abajo
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()

        End Select

    End Sub

#End Region

#Region "Metodos Validated"

    ''' <summary>
    ''' Checks the entered quantity against the branch stock of the product held in TextBox9.Tag,
    ''' and against the company-wide total.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        ' An empty box becomes 0 so that the Decimal assignment and the CDbl calls below do not
        ' fail on empty text.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        Dim Cantidad As Decimal

        dr = sentPresupuestoVenta.Producto_Sucursal(Val(TextBox9.Tag), Principal.SucCodigo)

        Dim canNuevo As Decimal
        Dim canAnterior As Decimal

        canNuevo = TxtMoneda3.Text
        ' Company-wide existence, used as the ceiling for unstocked or partial sales when negative
        ' stock is allowed.
        canAnterior = SentVentas.ExistenciaTotalProducto(TextBox9.Tag, Principal.EmpCodigo)

        ' The checks run once per branch row; when the product has no row for this branch, no
        ' check runs at all.
        Do While dr.Read
            Cantidad = dr.Item("cantidad")

            ' Strict mode: with stock 3 and quantity 5 the second message appears and focus
            ' returns to the product box, while with stock 0 the first message appears.
            If StockNegativo = 0 Then
                If Cantidad <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                ElseIf CDbl(TxtMoneda3.Text) > Cantidad Then
                    Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                End If
            Else
                'consulto si hay stock en la cantidad que ingresó, primero en la sucursal y si no hay en la sucursal en general
                'si no hay EN LA SUCURSAL MUESTRO UN MENSAJE QUE DIGA QUE SE VA A GENERAR UN DOCUMENTO Y HAY QUE VERIFICAR LO QUE SE MANDA
                'SI NO TIENE STOCK VAMOS CARGANDO SOLO EL QUE TENGA, Y LE PREGUNTAMOS SI QUIERE SACAR LA DIFERENCIA
                If CDbl(TxtMoneda3.Text) > canAnterior Then
                    confirmarVentaMercaderiaSinStock2(canAnterior)
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    End If
                End If

                ' With branch stock 2 and company total 10, a quantity of 5 gives the partial
                ' prompt, while 12 takes only the branch above because it exceeds the total.
                If CDbl(TxtMoneda3.Text) > Cantidad And CDbl(TxtMoneda3.Text) <= canAnterior Then
                    'pregunto si queres sacar parcial de la sucursal
                    confirmarVentaMercaderiaSinStockParcial(Cantidad, canAnterior)
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    Else
                        ' A refused partial sale clears the detail entry and sends the user back
                        ' to choose a product.
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If


                End If
            End If
        Loop
        dr.Close()



    End Sub

#Region "IMPRIMIR PRESUPUESTO"

    ''' <summary>
    ''' Asks whether to print and, when the answer is yes, finds a printer and prints through
    ''' ImpPresupuesto; a missing printer only shows a message.
    ''' </summary>
    Private Sub ImprimirPresupuesto()
        Dim frm As New frmMensaje

        frm.lblMensaje.Text = "Desea imprimir este Presupuesto ??"

        frm.ShowDialog()

        If frm.DialogResult = DialogResult.Yes Then

            ' Clears the shared answer so a reply from an earlier prompt is not carried into this
            ' print.
            sino = ""

            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If

            ' The printer name is kept in Principal.nomImpresora, so the lookup by machine IP,
            ' company and branch runs only while that name is still empty.
            If Principal.nomImpresora = "" Then

                Try

                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read

                            ' When several rows come back, the last row's printer is the one kept.
                            Principal.nomImpresora = dr.Item("impresora")

                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try

                Catch ex As Exception
                End Try

            End If

            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else

                ImpPresupuesto(Principal.nomImpresora)

            End If

        End If

        ' The confirmation form is disposed whether or not the user chose to print.
        frm.Dispose()

    End Sub
#End Region

#End Region

#Region "Buscar"
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarPresupuestoXNumero()
    End Sub

    ''' <summary>
    ''' Runs the product lookup, then binds TextBox9 to the barcode number of the record found for
    ''' the chosen key.
    ''' </summary>
    Public Sub buscar()

        Dim DtsTemp As New DataSet

        buscar_producto()
        ' Existing bindings are cleared first, because WinForms throws when a second binding is
        ' added for the same Text property.
        TextBox9.DataBindings.Clear()

        DtsTemp.Dispose()
        DtsTemp.Clear()
        DtsTemp = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", DtsTemp, "Table.NUMCODIGO"))

    End Sub

    ''' <summary>
    ''' Opens the product search with each product's branch stock total and its sale price,
    ''' converted to this form's currency and including VAT.
    ''' </summary>
    Private Sub BuscarProductos()

        ' Turns local text such as "7.250,50" into "7250.50", with dots as thousands separators
        ' and the comma as the decimal mark.
        Dim CANDOLAR As String = TxtMoneda1.Text
        CANDOLAR = CANDOLAR.Replace(".", "")
        CANDOLAR = CANDOLAR.Replace(",", ".")

        ' An empty rate or any rate equal to zero is mapped to 1, so the query has no divisor of
        ' zero.
        If CANDOLAR.Trim() = "" Then
            CANDOLAR = "0"
        End If
        ' A rate that cannot be parsed as a number throws here, before the search opens.
        CANDOLAR = NumeroSQL(CANDOLAR)
        If Decimal.Parse(CANDOLAR, NumberStyles.Number, CultureInfo.InvariantCulture) = 0 Then
            CANDOLAR = "1"
        End If

        Dim IV As String
        ' CALCIVA picks which box holds the VAT percentage, and that value passes through the same
        ' separator clean-up as the rate.
        If Principal.CALCIVA = 0 Then
            IV = TxtMoneda19.Text
        Else
            IV = CDec(TxtMoneda22.Text)
        End If
        IV = IV.Replace(".", "")
        IV = IV.Replace(",", ".")
        IV = NumeroSQL(IV)

        ' Doubles any quote so the date text can sit inside the SQL string literal given to CAST.
        Dim FECHA As String = TextBox5.Text.Trim().Replace("'", "''")

        ' For a foreign-currency price, price 100, rate 7000 and CANDOLAR 7000 give 100, and
        ' adding VAT 10 gives 110, rounded to canDecimales. A price already in TextBox6.Tag's
        ' currency only gets the VAT added.
        Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN " &
                            "PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE",
                            "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)",
                            "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & ")),'0')",
                            "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " &
                            "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & FECHA & "' AS DATETIME))/" & CANDOLAR & ") + " &
                            "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & FECHA & "' AS DATETIME))/" & CANDOLAR & " * " & IV & " /100)," & canDecimales & "),18," & canDecimales & ")) " &
                            "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & IV & "/100),18," & canDecimales & ")) END ",
                            "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase),
                            "", "", "", "", "", "")
        ' Zero means the search was cancelled or nothing was chosen, so the product boxes keep
        ' their values.
        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If

    End Sub

    ''' <summary>
    ''' Parses with NumberStyles.Number under the invariant culture and prints the value back
    ''' without grouping, so "1,234.50" becomes "1234.50".
    ''' </summary>
    Private Shared Function NumeroSQL(ByVal valor As String) As String
        Return Decimal.Parse(valor, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Fills the shared Principal search fields with a product-and-line query, then shows the
    ''' BuscarCodigo dialog.
    ''' </summary>
    Public Sub buscar_producto()
        'PROPIEDADES NECESARIAS PARA ALGUNA CONSULTA

        Dim BuscarSQL As New BuscarCodigo
        Dim FuncionesSQL As New Funcion.Funcion

        ' Reset first so that a cancelled dialog leaves 0, which callers read as no selection.
        Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"

        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        BuscarSQL.sentencia_where = "P.CODEMPRESA = "
        BuscarSQL.Text = "Producto"
        BuscarSQL.ShowDialog()

        If BuscarSQL.DialogResult = DialogResult.OK Then
            Dim obj As parametros
            obj = BuscarSQL.ResultadoBusqueda
            Campo_clave_tablas = obj.CodBuscar
        End If
        BuscarSQL.Dispose()

    End Sub

    ''' <summary>
    ''' Lists this price type's quotes that are not in state 5, shown as number plus CONTADO or
    ''' CREDITO from MODALIDADPAGO 0 or 1, dated dd/mm/yyyy.
    ''' </summary>
    Public Sub BuscarPresupuestoXNumero()
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)",
                            "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "Presupuesto", "ESTADO <>  5 AND TIPOPRECIO = " & tipoPrecio & " AND CODEMPRESA = ", "", "",
                            "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            ' CargarDatos is set before CargarDetalle runs for the chosen quote.
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Generic form of buscar_producto, with table and column names supplied by the caller and no
    ''' where clause set.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim BuscarSQL As New BuscarCodigo
        Dim FuncionesSQL As New Funcion.Funcion
        Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo

        Principal.NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        BuscarSQL.Text = nombre_tabla
        BuscarSQL.ShowDialog()

        If BuscarSQL.DialogResult = DialogResult.OK Then

            Dim obj As parametros
            obj = BuscarSQL.ResultadoBusqueda

            Campo_clave_tablas = obj.CodBuscar
        End If
        BuscarSQL.Dispose()

    End Sub
#End Region

#Region "Sugerencia de precios"
    ''' <summary>
    ''' Picks a suggested price for the product in passes k = 1 to 5, each less specific than the
    ''' one before; TxtMoneda4 gets 0 when no row matches any pass.
    ''' </summary>
    Public Sub SugerirPrecio(codigo As Long)

#Region "Declaraciones"
        Dim i, k As Integer
        Dim detPrecio1 As Decimal
        Dim precio As Decimal
        Dim codmoneda As Long
        Dim dbPrecio As DataSet

#End Region

        dbPrecio = sentPresupuestoVenta.Producto_Precio(codigo, Principal.EmpCodigo)

        detPrecio = dbPrecio.Tables("Table")
        detPrecio1 = 0
        k = 1

        Do

            ' Every pass scans all price rows, and the first match in passes 1 to 4 sets k to 6.
            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i)("codmoneda")

                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)

                ' Each row's raw sale price is loaded into txtPrecio and read back into precio,
                ' which the conversion cases use.
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")

                precio = txtPrecio.Text

                Select Case k
                    Case 1 'si el tipo de cliente esta en pesos
                        ' Pass 1 requires the customer type, the form currency from TextBox6.Tag
                        ' and the priority from TextBox14.Tag; pass 2 drops the priority.
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            detPrecio1 = txtPrecio.Text
                            ' k = 6 stops the search: no case matches the rows left in this pass,
                            ' and the increment after the For makes it 7 so the Do ends.
                            k = 6
                        End If

                    Case 2 'si el tipo de cliente esta en pesos
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            detPrecio1 = txtPrecio.Text
                            k = 6
                        End If


                    Case 3 'si el tipo de cliente esta en DOLARES
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then

                            Dim CotizacionCliente As Decimal
                            Dim CotizacionMoneda As Decimal

                            CotizacionCliente = TxtMoneda1.Text
                            CotizacionMoneda = TxtMoneda24.Text

                            ' Converts through the two rates: price 10 with TxtMoneda24 at 7000
                            ' and TxtMoneda1 at 7000 gives 10, adjusted to canDecimales.
                            txtPrecio.Text = sentFuncion.Ajuste(precio * CotizacionMoneda / CotizacionCliente, canDecimales)
                            detPrecio1 = txtPrecio.Text
                            k = 6
                        End If

                    Case 4 'si el tipo de cliente esta en REALES
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then

                            Dim CotizacionCliente As Decimal
                            Dim CotizacionMoneda As Decimal

                            CotizacionCliente = TxtMoneda1.Text
                            CotizacionMoneda = TxtMoneda24.Text

                            txtPrecio.Text = sentFuncion.Ajuste((precio * CotizacionMoneda / CotizacionCliente), canDecimales)
                            detPrecio1 = txtPrecio.Text
                            k = 6
                        End If
                    Case 5
                        ' Last resort, which matches the customer type in any currency.
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente Then
                            Dim CotizacionCliente As Decimal
                            Dim CotizacionMoneda As Decimal

                            CotizacionCliente = TxtMoneda1.Text
                            CotizacionMoneda = TxtMoneda24.Text

                            txtPrecio.Text = sentFuncion.Ajuste((precio * CotizacionMoneda / CotizacionCliente), canDecimales)
                            detPrecio1 = txtPrecio.Text
                            ' k stays at 5, so later matching rows in the same pass overwrite the
                            ' price and the last match wins; the increment then gives 6 and the
                            ' loop ends.
                            k = 5
                        End If

                End Select

            Next
            k = k + 1
        Loop Until k > 5


        TxtMoneda4.Text = detPrecio1
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub
#End Region

#Region "Saldo del cliente"

    ''' <summary>
    ''' Sets totalsaldo to the customer's invoice and pagare balances, each converted by its row's
    ''' cotizacion1; a saldo of 50 at 7000 adds 350000.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()

        totalsaldo = 0

        'saldo de facturas ventas 
        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)

        Do While dr.Read
            totalsaldo += dr.Item("saldo") * dr.Item("cotizacion1")

        Loop

        ' The first reader is closed before the pagare query opens the next one.
        dr.Close()

        'saldo de pagares
        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)

        Do While dr.Read
            totalsaldo += dr.Item("saldo") * dr.Item("cotizacion1")
        Loop

        dr.Close()
    End Sub
#End Region

#Region "Metodos Key"

    ''' <summary>
    ''' Allows only letters, digits, a few symbols, backspace, Enter, space and "*"; Enter moves to
    ''' TextBox3, and "*" opens the branch lookup.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strChar As Object
        strChar =
            "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " " & "*"
        ' InStr returns 0 when the typed character is not in the allowed set, and such keys are
        ' then swallowed.
        If InStr(strChar, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                'SUCURSAL
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "",
                                    "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas

                End If

                ' The asterisk only triggers the lookup and is never typed into the box.
                KeyAscii = 0
            End If
        End If
        ' Setting Handled keeps a rejected or consumed character out of the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up keeps focus in the branch box, and Down moves it to TextBox3.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        'codigo para detectar el cursor de flecha hacia arriba y abajo
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()

            Case Keys.Down
                TextBox3.Focus()

        End Select

    End Sub

#End Region

#Region "Metodos Validated"

    ''' <summary>
    ''' Resolves a typed branch number to its code and name, but only while saving is enabled; an
    ''' empty box is left alone.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            Else
                Label31.Text = ""
                TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
                ' A tag of 0 means Validar_Tabla found no branch with that number, so focus stays
                ' in the box.
                If TextBox17.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox17.Focus()
                Else
                    Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text,
                                                             Principal.EmpCodigo, True)

                End If
            End If
        End If
    End Sub

#End Region

#Region "Configuracion del formulario"
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and applies the window state and
    ''' the two gradient colours from the "add" entries under configuration/Usuario.
    ''' </summary>
    Public Sub Configuraciones()

        Dim ArchivoXML As Assembly = Assembly.GetExecutingAssembly
        Dim Path As String = ArchivoXML.Location
        Dim UnidadCarpeta As String = Path
        UnidadCarpeta = System.IO.Path.GetDirectoryName(Path)
        Dim DirectoriArchivo As New FileInfo(UnidadCarpeta & "\ElriVo.xml")
        Dim Lectura As New XmlDocument

        ' Load throws when the file is missing or is not well-formed XML, so the form settings are
        ' not applied.
        Lectura.Load(DirectoriArchivo.FullName)
        For Each Nodo As XmlNode In Lectura.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                ' Each "add" element needs a key attribute; a value of "1" maximizes the window,
                ' and any other value gives the normal state.
                If Nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor1" Then
                    ' Color.FromName takes a known colour name such as "Blue" taken from the value
                    ' attribute.
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

#End Region

End Class
End Namespace
