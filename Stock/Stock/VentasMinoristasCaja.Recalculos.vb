Imports BD
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region "Declaracion de Variables"

#End Region

#Region "Funciones Privadas"

    ''' <summary>
    ''' Loads the payment method, cheque, card, credit note and withholding rows recorded for the
    ''' given code. Val turns a blank or non-numeric code into 0.
    ''' </summary>
    Private Sub CargarFormaDeCobro(ByVal Codingreso As String)
        Call MakeTableFormaCobro()
        Call MakeTableCheque()
        Call MakeTableTarjeta()
        Call MakeTableNotaCredito()
        Call MakeTableRetencion()
        dtFormaPago = sentFormaPago.DsRecorrerFormasCobro(Val(Codingreso))
        dtCheque = sentFormaPago.DsRecorrerCheque(Val(Codingreso))
        dtTarjeta = sentFormaPago.DsRecorrerTarjeta(Val(Codingreso))
        dtNotaCredito = sentFormaPago.DsRecorrerNotaCredito(Val(Codingreso))
        dtRetencion = sentFormaPago.DsRecorrerRetencion(Val(Codingreso))
    End Sub

    ''' <summary>
    ''' Clears rows only. Each table must already be assigned, or Clear fails on Nothing.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaPago.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtRetencion.Rows.Clear()
    End Sub

#End Region

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus

        ' Once any detail line exists, the customer is locked, and focus moves to the product code
        ' box.
        If detVentas.Rows.Count > 0 Then
            Principal.Mensaje("No se puede cambiar el cliente, porque la fatura tiene lineas de detalle", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        Else
        End If
    End Sub

    ''6-1-2020-VERIFICAR SI EL CLIENTE HA LLEGADO AL LIMITE PARA AUTOMATICAMENTE PONER LOS PRECIOS AL CODTIPOCLIENTE = 2
    Private Sub ControlLista()
        ' Switches the customer type according to whether the amount in TxtMoneda12 has reached
        ' Principal.LimiteDescuento, then reprices every existing line. It only acts for customers
        ' other than the general one, at the discount branch, with RadioButton1 checked and a
        ' nonzero discount type. Any error is shown in a message box and the remaining repricing
        ' is abandoned.
        Try
            ''SAR 2020-SE HA AGREGADO LA POSIBILIDAD DE APLICAR DESCUENTOS AL EMPEZAR A FACTURAR Y QUE SE CONSUMA EL LIMITE DE ACUERDO A LOS PARAMETROS DE LA EMPRESA
            Dim codDefinido As String = ""
            ' codDefinido is the CODTIPOCLIENTE whose NUMTIPOCLIENTE equals the configured
            ' discount type. Both branches below compare TextBox11 with it.
            codDefinido = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", Principal.TipoCliDescuento, Principal.EmpCodigo)

            ''entra en el cliente general y me pide que ya no se ponga en cuenta corriente directo, luego hay que verificar si el cliente ha llegado al limite
            If Val(TextBox2.Tag) <> Principal.CLIENTESGENERALES Then


                ''6-1-2020-VERIFICAR SI EL CLIENTE INGRESADO HA LLEGADO AL LIMITE PARA AUTOMATICAMENTE PONER LOS PRECIOS AL CODTIPOCLIENTE = 2
                ''SAR 2020-SE HA AGREGADO LA POSIBILIDAD DE APLICAR DESCUENTOS AL EMPEZAR A FACTURAR Y QUE SE CONSUMA EL LIMITE DE ACUERDO A LOS PARAMETROS DE LA EMPRESA
                If Principal.SucDescuento = TextBox17.Text.Trim And RadioButton1.Checked Then
                    If Principal.TipoCliDescuento <> "0" Then 'ahora
                        ''13/4/2020: SE AUTORIZO A QUE EL CODIGO SE PUEDA MODIFICAR
                        If TextBox11.Text <> codDefinido Then
                            ' Only a customer currently on type 2 is promoted. A customer on any
                            ' other type is left unchanged here.
                            If TextBox11.Text = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "2", Principal.EmpCodigo) Then
                                ''si ya llego al limite entonces se habilita el descuento
                                If Val(TxtMoneda12.TxtMonedaBase) >= Val(Principal.LimiteDescuento) Then
                                    ' Reaching the limit exactly counts. With a limit of 500000
                                    ' and an accumulated 500000 the discount type is applied.
                                    TextBox11.Text = codDefinido
                                    MsgBox("El cliente ha llegado a los " & Principal.LimiteDescuento & " Gs. Se aplicaran los descuentos!", MsgBoxStyle.OkOnly, "Descuentos!!!")


                                    ''20/01/2021:se ejecutaba el descuento, entonces se tiene que fozar para que la venta actualice los precios:********************
                                    NoForzarBajaLineaParaPoderAplicarLosDescuentos = True
                                    ''20/01/2021:se ejecutaba el descuento, entonces se tiene que fozar para que la venta actualice los precios:********************


                                    For I As Integer = 0 To detVentas.Rows.Count - 1

                                        Dim codProducto As String = detVentas.Rows(I)("CODPRODUCTO")

                                        Dim codTipoDefinido As String = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", codDefinido, Principal.EmpCodigo)

                                        ' Looks up this product's price in the discount list for
                                        ' the branch in codSucursalPertenece. "0" means there is
                                        ' no price there, and that line keeps its current price.
                                        Dim laListaDePrecio As String = funcion.Descripcion_Tabla("PRECIOVENTA", "PRECIO", "CODPRODUCTO = " & detVentas.Rows(I)("CODPRODUCTO") & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODTIPOCLIENTE ", codDefinido, Principal.EmpCodigo)

                                        ''si el producto tiene precio asignado entonces automaticamente debemos poner a la persona mayorista
                                        If laListaDePrecio <> "0" Then
                                            ''Al hacer esto el procedimiento CALCULAR DEBERIA RECALCULAR toda la cuestion.
                                            ''PONERLE LA LINEA:
                                            Me.Linea = I + 1
                                            ' Marks the discount as granted, so the reverse branch
                                            ' below does not drop the customer back to type 2
                                            ' later in this sale.
                                            Descuentoconsedido = True
                                            ''CAMBIO DE LISTA DE PRECIO.
                                            Call CargarLinea() '10/08
                                            NoForzarBajaLineaParaPoderAplicarLosDescuentos = True
                                            ''12/4/2020
                                            vueltaregalo = 1
                                            ' vueltaregalo is 1 only during this forced
                                            ' revalidation of the line and goes back to 0 right
                                            ' after. Linea (1-based, I + 1) must be set before
                                            ' CargarLinea and the validation so both act on this
                                            ' row.
                                            TextBox9_Validated(TextBox9, Nothing)
                                            vueltaregalo = 0
                                            Call MakeDataSet()
                                        Else
                                            Me.Linea = I + 1
                                        End If
                                    Next
                                    Me.dgDetalle.DataSource = detVentas
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    ' The force flag is cleared last, after the grid is rebound
                                    ' and a new empty detail row is prepared, so later edits
                                    ' follow the normal path.
                                    NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
                                End If
                            End If
                        Else 'aca deberia ir el else.
                            ' Reverse path. The customer is already on the discount type, but if
                            ' no discount was granted in this session and the accumulated amount
                            ' is below the limit, the customer goes back to type 2 and every line
                            ' is repriced.
                            If Not Descuentoconsedido Then ''Este por sucursal
                                ''el cliente ha llegado al limite pero se le ha caido el descuento entonces ponerlo como minorista.
                                If Val(TxtMoneda12.TxtMonedaBase) < Val(Principal.LimiteDescuento) Then ''Cuando el cliente paga esto se calculara automaticmente.
                                    TextBox11.Text = "2"
                                    NoForzarBajaLineaParaPoderAplicarLosDescuentos = True
                                    For I As Integer = 0 To detVentas.Rows.Count - 1

                                        Dim codProducto As String = detVentas.Rows(I)("CODPRODUCTO")

                                        Dim codTipoDefinido As String = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", codDefinido, Principal.EmpCodigo)

                                        Dim laListaDePrecio As String = funcion.Descripcion_Tabla("PRECIOVENTA", "PRECIO", "CODPRODUCTO = " & detVentas.Rows(I)("CODPRODUCTO") & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODTIPOCLIENTE ", codDefinido, Principal.EmpCodigo)

                                        ''si el producto tiene precio asignado entonces automaticamente debemos poner a la persona mayorista
                                        If laListaDePrecio <> "0" Then
                                            ''Al hacer esto el procedimiento CALCULAR DEBERIA RECALCULAR toda la cuestion.
                                            ''PONERLE LA LINEA:
                                            Me.Linea = I + 1
                                            ''CAMBIO DE LISTA DE PRECIO.
                                            Call CargarLinea() '10/08
                                            NoForzarBajaLineaParaPoderAplicarLosDescuentos = True
                                            ''12/4/2020
                                            vueltaregalo = 1
                                            TextBox9_Validated(TextBox9, Nothing)
                                            vueltaregalo = 0
                                            Call MakeDataSet()
                                        Else
                                            Me.Linea = I + 1
                                        End If
                                    Next
                                    Me.dgDetalle.DataSource = detVentas
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            vueltaregalo = 0
            NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub TxtMoneda33_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda33.LostFocus

    End Sub


    ''==================================================== SEDECO ====================================================
    Private Sub revertirDescuentoSedeco()
        If detVentas.Rows.Count > 0 Then
            For Each dr As DataRow In detVentas.Rows
                If CLng(dr("SEDECO")) <> 0 Then
                    ' Column 0 holds the 1-based line number, and it is passed here as a 0-based
                    ' index. Totals are recomputed after each reverted line.
                    Dim Lin As Integer = dr(0)
                    Linea = CInt(dr(0)) - 1
                    sentVentas.revertirDescuentoSedeco(Linea, canDecimales, detVentas, Me.Name, Principal.EmpCodigo)
                    MakeTotales()
                End If
            Next
        End If
    End Sub
    ''==================================================== SEDECO ====================================================

    Private Sub VentasMinoristasCaja_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = (Keys.F4 Or Keys.Alt) Then e.Handled = True
    End Sub

    Sub actualizarImpreso()
        Dim valorDelCampo As Integer = 0
        Dim nuevoValorDelCampo As Integer = 0
        ' Print counter: IMPRESO is read (null counts as 0) and written back plus one in a
        ' separate statement, so 2 becomes 3. Val turns a non-numeric sale number into 0.
        valorDelCampo = funcion.ExecuteScalar("Select ISNULL(IMPRESO, 0) FROM VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & "")
        nuevoValorDelCampo = valorDelCampo + 1
        funcion.ExecuteScalar(" UPDATE VENTAS SET IMPRESO = " & nuevoValorDelCampo & " WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
    End Sub

    ''/--------------------------------------- CONTROL DE ENVASES :SAR 2012
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        ' Enter (13) adds the container typed in TextBox21. A key code of 0 is swallowed.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ''Si es Enter
            AgregarEnvase()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sums the container weights recorded for the current line and product. Linea 0 means a new
    ''' line, which will be numbered Count + 1 and is keyed by TextBox13.Tag. An existing line is
    ''' keyed by TextBox9.Tag.
    ''' </summary>
    Public Sub recalcularDetalle()
        Dim peso As Decimal
        Dim pesable As Decimal
        Dim seVaAPesar As Integer
        peso = 0
        If Linea = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " + CStr(detVentas.Rows.Count + 1) + " and CodProducto = " & TextBox13.Tag
        Else
            dtEnvase.DefaultView.RowFilter = "Lin = " + CStr(Linea) + " and CodProducto = " & TextBox9.Tag
        End If
        Dim I As Integer

        If dtEnvase.DefaultView.Count > 0 Then
            For I = 0 To dtEnvase.DefaultView.Count - 1
                peso = peso + CDec(dtEnvase.DefaultView(I)("Peso"))
            Next
        End If

        ' Weighing only applies when the quantity is zero, the code has 12 characters, or
        ' banlong12 is 1.
        If TxtMoneda33.Text = 0 Or TextBox9.Text.Length = 12 Or banlong12 = 1 Then
            seVaAPesar = funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, Principal.EmpCodigo)
            If seVaAPesar = 1 Then
                ''la cantidad cae en el peso del producto, el precio y la cantidad son igual a 1
                TxtMoneda33.Text = CDec(TxtMoneda3.Text)
                TxtMoneda33.TextoSQL(CDec(TxtMoneda33.Text))
            End If
            If TextBox9.Text.Length = 12 Or banlong12 = 1 Then
                pesable = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo)
                ' For 12-character codes or banlong12 = 1, the quantity becomes the typed count
                ' times pesable plus the container weight. For example, 3 × 1.5 + 0.4 gives 4.9.
                TxtMoneda33.TextoSQL((CDec(TxtMoneda3.Text) * pesable) + peso)
            End If

        End If

    End Sub

    ''' <summary>
    ''' True when containers are recorded for the line and product, using the same line rule as
    ''' recalcularDetalle. The RowFilter stays set on the passed table's default view, so later
    ''' reads of that view see only these rows.
    ''' </summary>
    Private Function existeEnvase(ByVal lineaActual As Integer, ByVal codProducto As Long, ByVal cantidadLineasVentas As Integer, ByRef dtEnvase As DataTable) As Boolean
        Dim resultado As Boolean = False
        If lineaActual = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & cantidadLineasVentas + 1 & " and " & _
                                        "CodProducto = " & codProducto & ""
        Else
            dtEnvase.DefaultView.RowFilter = "Lin = " & lineaActual & " and " & _
                                                    "CodProducto = " & codProducto & ""
        End If

        If dtEnvase.DefaultView.Count > 0 Then
            resultado = True
        End If
        Return resultado
    End Function

    ''/---------- NO PERMITIR MODIFICAR EL TEXTO EN EL DISEÑADOR DE VB, SINO POSICION
    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''/---------- NO PERMITIR MODIFICAR EL TEXTO EN EL DISEÑADOR DE VB, SINO POSICION
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub



    ''' <summary>
    ''' Moves a retail sale of the current product to the wholesale price once the quantity on the
    ''' sale plus the quantity being entered reaches the product's CANTIDADMAYORISTA. With On Error
    ''' Resume Next, a failing step is skipped and the next line runs.
    ''' </summary>
    Private Sub AplicarPrecioMayoristaPorProductoActual()
        ''2023-09-06 para ventas mayoristas, si se tiene que cambiar al aplicar descuento! para que se coloque con el precio mayorista cuando esta la opcion

        On Error Resume Next

        If Not Val(TextBox11.Text) = Principal.MINORISTA Then
            Exit Sub
        End If

        If Not RadioButton1.Checked Then
            Exit Sub
        End If

        If Val(Me.TextBox9.Tag) = 0 Then
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda3.Text) Then
            Exit Sub
        End If

        If Not TxtMoneda3.Text > 0 Then
            Exit Sub
        End If

        Dim codProducto As Integer = Val(Me.TextBox9.Tag)

        Dim acumuladoParaPrecioSinIVA As Decimal = 0
        For Each drBUSCO As DataRow In Me.detVentas.Rows

            If drBUSCO("CODPRODUCTO") = codProducto Then
                acumuladoParaPrecioSinIVA += CDec(drBUSCO("CANTIDAD"))
            End If
        Next

        ' Example: 8 already on the sale plus 4 being typed gives 12. With CANTIDADMAYORISTA 12
        ' the wholesale price applies; with 13 it does not.
        acumuladoParaPrecioSinIVA += CDec(TxtMoneda3.Text)

        ''si llega estar en una cantidad en la cual ya se puede vender a precio mayorista
        ''buscamos en el producto que cantidad minima se requiere:
        Dim cantidadMayoristaDelProducto As Decimal = funcion.Descripcion_Tabla("CAST(CANTIDADMAYORISTA AS NUMERIC(18,0))", "PRODUCTOS", "CODPRODUCTO", codProducto, Principal.EmpCodigo)

        ' CANTIDADMAYORISTA is cast to a whole number. A zero or missing value means the product
        ' has no wholesale step.
        If Not cantidadMayoristaDelProducto > 0 Then
            Exit Sub
        End If

        If acumuladoParaPrecioSinIVA < cantidadMayoristaDelProducto Then
            Exit Sub
        End If

        ' The branch's own wholesale price is tried first. Branch 0 is the fallback when the
        ' branch has none.
        Dim lp As Decimal = SugerirPrecio(codProducto, Val(TextBox17.Tag), Val(TextBox14.Tag), Principal.MAYORISTA)

        If lp = 0 Then
            lp = SugerirPrecio(codProducto, 0, Val(TextBox14.Tag), Principal.MAYORISTA)
        End If

        If Not lp > 0 Then
            Exit Sub
        End If

        ' Every existing line of this product gets the wholesale net price, not only the one being
        ' entered.
        For Each drBUSCO As DataRow In Me.detVentas.Rows

            If drBUSCO("CODPRODUCTO") = codProducto Then
                drBUSCO("Precioventaneto") = lp
            End If
        Next


        Me.TxtMoneda4.TextoSQL(Math.Round(lp, canDecimales))

    End Sub

    ''' <summary>
    ''' Sets the unit price in TxtMoneda4 for the product being entered. When productoDescuento is
    ''' set, the price is 0 and an empty quantity becomes 1.
    ''' </summary>
    Private Sub recalcularPrecio()
        ''12/3/2009
        If Not productoDescuento Then
            If Val(TextBox11.Text) = Principal.MINORISTA Then
                Dim CantidadMayorista As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADMAYORISTA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo)
                ''PRODUCTOS CON CANTIDAD MAYORISTA EN ADELANTE SON CONSIDERADOS MAYORISTAS  (PUEDE SER UNA UNIDAD TAMBIEN)
                ''SI EL CLIENTE LLEVA MINIMO AL CANTIDADMAYORISTA CONSIDERARLO MAYORISTA
                If (CantidadMayorista > 0) And IsNumeric(TxtMoneda3.Text) Then
                    ''AGREGADO EL 29/11/2012. CERVECERIA =====================================
                    If Not cantidadAcumulada < CantidadMayorista Then
                        ' Retail customers switch to the wholesale list when cantidadAcumulada is
                        ' at least CANTIDADMAYORISTA.
                        PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, Principal.MAYORISTA)
                        If PrecioSinIva = 0 Then
                            PrecioSinIva = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag, Principal.MAYORISTA)
                        End If
                    Else
                        PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, TextBox11.Text)  ''10/08/2010 viene emitido al cliente la lista de precio minorista si o si.
                    End If
                Else
                    PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, TextBox11.Text)
                End If
            Else
                PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, TextBox11.Text)
            End If

            ' A zero price from the branch list falls back to branch 0. If that is also zero, the
            ' entry is cleared and the method leaves without updating precioglobal.
            If PrecioSinIva = 0 Then
                PrecioSinIva = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag, TextBox11.Text)
                If PrecioSinIva = 0 Then
                    Dim sms As String = "Producto no tiene precio"
                    Principal.Mensaje(sms, WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If

            ''7/9/2020
            If ClienteExento = 1 Then
                ' Exempt customers (ClienteExento = 1) get the price without exchange conversion,
                ' and TxtMoneda6 is set to 0.
                TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva, canDecimales))
                TxtMoneda6.Text = 0
            Else ''agregado 22/08/2010
                '' si el tipo de cambio es nulo, dejarlo en 1
                If CDec(TxtMoneda20.Text) = 0 Then
                    ' A zero exchange rate is replaced by 1. Otherwise a price of 15000 would be
                    ' multiplied to 0.
                    TxtMoneda20.Text = 1
                End If

                If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, Principal.EmpCodigo) = 0 Then
                    TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva * CDec(TxtMoneda20.Text), canDecimales))
                Else
                    TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva * CDec(TxtMoneda20.Text), canDecimales))
                End If

                If TxtMoneda19.Text = 0 Then
                    TxtMoneda6.Text = 0
                End If
            End If
            ''7/9/2020

            precioventalista = Me.TxtMoneda4.Text
        Else
            If TxtMoneda3.Text = "" Then
                TxtMoneda3.TextoSQL(1)
            End If
            TxtMoneda4.TextoSQL(0)
        End If
        precioglobal = Me.TxtMoneda4.Text
    End Sub

    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub TextBox2_QueryAccessibilityHelp(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryAccessibilityHelpEventArgs) Handles TextBox2.QueryAccessibilityHelp

    End Sub


    ''' <summary>
    ''' Opens the quick customer form. With no customer, or Tag 22, it proposes the next customer
    ''' number (last plus one). Otherwise it opens the selected customer with its identity fields
    ''' locked.
    ''' </summary>
    Public Sub CargarCliente()
        Dim frm As New ClienteRapido
        Dim ftnCe As New Funcion.Funcion
        Dim ultimoCliente As String

        frm.Tag = 3
        Campo_clave_tablas = 0 ' variable que la limpio porque usa el mismo objeto buscador,en este caso el de clientes.
        frm.codSucursal = Me.TextBox17.Tag

        If TextBox2.Text = "" Or TextBox2.Tag = 22 Then
            ultimoCliente = sentCliente.UltimoNumero(Principal.EmpCodigo)
            If Val(ultimoCliente) <> 0 Then ''EJECUTO EL STORE PROCEDURE Y MUESTRO EL SIGUIENTE CODIGO
                ' If the last number reads as 0, the code already typed is kept.
                TextBox2.Text = Val(ultimoCliente) + 1
            End If
            frm.TextBox1.Text = TextBox2.Text
            frm.TextBox5.Text = "44444401-7"
        Else
            '' MOSTRAR DATOS DEL CLIENTE SELECCIONADO PARA EDITAR
            frm.TextBox1.Text = TextBox2.Text
            frm.TextBox1.Tag = TextBox2.Tag
            frm.TextBox2.Focus()
            frm.TextBox1.Enabled = False
            frm.TextBox2.Enabled = False
            frm.TextBox3.Enabled = False
            frm.TextBox4.Enabled = False
            frm.TextBox5.Enabled = False
            frm.TextBox17.Enabled = False
        End If

        frm.ShowDialog()


        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = frm.TextBox1.Text
            '***LUEGO DE GUARDAR LOS DATOS NUEVOS DEL CLIENTE BUSCAR SUS DATOS PARA CARGAR EN EL COMBO
            TextBox2_Validated(Me, Nothing)
            MsgBox("REGISTRO ACTUALIZADO/GUARDADO", MsgBoxStyle.Information)
        Else
            TextBox2.Focus()
        End If

        ' Disposed only after its text boxes have been read.
        frm.Dispose()


    End Sub

    Private Sub TextBox2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.SizeChanged

    End Sub

    Private Sub bwConsultarRuc_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Tax ID check result. The save button is shown again in every case. "NULL" means no
        ' answer, "Fisico" and "ACT" let billing continue, and "Juridico" blocks it and returns
        ' focus to the customer box. An empty message changes nothing. Only "Fisico" is compared
        ' after trimming.
        Me.cmdGrabar.Visible = True

        If mensajeBw.Trim <> "" Then
            If mensajeBw = "NULL" Then
                Principal.Mensaje("Sin Retorno de la SET para la consulta del ESTADO DEL CLIENTE", WinPopup1)
                Label57.Text = lbl_estado

            ElseIf mensajeBw.Trim = "Fisico" Then
                Principal.Mensaje("El cliente cuenta con un ESTADO : " & estado & " La facturacion continuaria", WinPopup1)
                Label57.Text = "ESTADO RUC : " & lbl_estado

            ElseIf mensajeBw = "Juridico" Then
                MsgBox("No se puede continuar la FACTURACION ya que el CLIENTE es JURIDICO y se encuentra en ESTADO " & estado)
                Label57.Text = ""
                TextBox2.Focus()
                Exit Sub

            ElseIf mensajeBw = "ACT" Then

                Principal.Mensaje("El cliente cuenta con un ESTADO : " & estado & " La facturacion continuaria", WinPopup1)
                Label57.Text = "ESTADO RUC : " & lbl_estado
            Else

                Label57.Text = ""
            End If

        Else
        End If




    End Sub

    Private Sub ConsultaRUC_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Cleared before the check so a message from an earlier run is not reported again.
        Me.mensajeBw = ""
        validarRucAntiguo()
    End Sub
End Class
End Namespace
