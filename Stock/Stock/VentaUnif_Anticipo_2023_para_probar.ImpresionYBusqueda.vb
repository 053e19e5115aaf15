' Drives part of a sales form: arrow-key focus moves, a stock check on the entered quantity, a
' discount limit that may raise an authorization request, price suggestion, searches for products
' and past sales, invoice printing, and the customer balance. Most handlers share the form's
' reader dr, which each routine opens, reads to the end and closes itself. The shared string sino
' carries the answer from the Yes/No dialogs to the next step: it gates Verexistencias after a
' stock warning and is passed into the invoice data source when printing. Printer names are cached
' in Principal.nomImpresora and nomImpresora2 and are looked up only while empty.
Option Compare Text

Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports SentInformes
Imports System.Windows.Forms
Imports SentClientes
Imports SentAutorizacion
Imports sentAutorizacionPresupuesto
Imports CrystalDecisions

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Arrow keys move focus from the sale date: Up goes to the sale number and Down goes to the
    ''' budget voucher field.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFechaVenta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtNumVenta.Focus()
            Case Keys.Down
                TxtPresupuestoCompro.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up and Down on any of the three spinners both send focus to TextBox22.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    NumericUpDown1.KeyDown, NumericUpDown2.KeyDown, NumericUpDown3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down on TextBox3, TextBox22 or TextBox13 all send focus back to NumericUpDown1.
    ''' Together with the spinner handler above, this makes the arrows toggle between the two
    ''' groups.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    TextBox3.KeyDown, TextBox22.KeyDown, TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Runs after the quantity or TxtMoneda28 is validated. A typed quantity with no product
    ''' selected (Tag 0) is cleared and nothing else happens. An empty quantity becomes 0, which
    ''' then fails the greater-than-zero check.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCantidad.Validated, TxtMoneda28.Validated
        If Me.TxtCantidad.Text <> "" Then
            If Me.TxtProducto.Tag = 0 Then
                Me.TxtCantidad.Text = ""
                Exit Sub
            End If

        End If
        If Me.TxtCantidad.Text = "" Then
            Me.TxtCantidad.Text = 0
        End If

        ' The branch stock reader is opened before the quantity check, so every exit path below
        ' must close it.
        Me.dr = sentVentas.Producto_Sucursal(Val(Me.TxtProducto.Tag), Principal.SucCodigo)

        Dim Exist_Productos As Decimal
        Dim CantidadStock As Decimal
        Dim voperacion As Decimal
        voperacion = Me.TxtCantidad.Text

        If Not (voperacion > 0) Then

            Mensaje("Verifique la cantidad debe ser mayor a 0 ")
            Me.TxtCantidad.Focus()
            Me.dr.Close()

            Exit Sub
        End If
        Dim CantSucursales = Me.TxtCantidad.Text

        ' The company-wide stock across all branches is used only by the negative-stock branch.
        Exist_Productos = sentVentas.ExistenciaTotalProducto(TxtProducto.Tag, Principal.EmpCodigo)

        ' Stock rules apply only when actualizaStockTxt holds "1". Otherwise the reader is closed
        ' without being read.
        If Me.actualizaStockTxt.Text = "1" Then
            While Me.dr.Read

                CantidadStock = Me.dr.Item("cantidad")

                ' With StockNegativo 0 the sale is strict. A branch stock of 0 or less, or a
                ' quantity above the branch stock, shows a warning and returns focus to the
                ' product field.
                If StockNegativo = 0 Then 'Verifica si esta permitido stock Negativo

                    If Not (CantidadStock > 0) Then

                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        Me.TxtProducto.Focus()

                    Else
                        If Me.TxtCantidad.Text > CantidadStock Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                            Me.TxtProducto.Focus()

                        End If

                    End If
                Else 'Stock Negativo
                    ' Quantity above the whole company stock: for example, 12 requested against 10
                    ' in total shows the shortage dialog with 2 still to acquire. An answer of SI,
                    ' or an empty answer, opens Verexistencias only for a real product while
                    ' EstadoDetalle is 0.
                    If Me.TxtCantidad.Text > Exist_Productos Then
                        confirmarVentaMercaderiaSinStock2(Exist_Productos)
                        If sino = "SI" Or sino = "" Then
                            If Me.TxtProducto.Tag > 0 And EstadoDetalle = 0 Then
                                Call Verexistencias(CLng(TxtProducto.Tag))
                            End If
                        End If
                    End If
                    ' Quantity above this branch's stock but still covered by the total: with
                    ' branch 3, total 10 and 5 requested, the dialog shows 3 here and 7 elsewhere.
                    ' Any answer other than SI or empty clears the detail line. This case and the
                    ' one above cannot both apply to the same quantity.
                    If Me.TxtCantidad.Text > CantidadStock And Me.TxtCantidad.Text <= Exist_Productos Then
                        confirmarVentaMercaderiaSinStockParcial(CantidadStock, Exist_Productos)
                        If sino = "SI" Or sino = "" Then
                            If Me.TxtProducto.Tag > 0 And EstadoDetalle = 0 Then
                                Call Verexistencias(CLng(TxtProducto.Tag))

                            End If
                        Else
                            LimpiarDetalle()
                            Me.TxtProducto.Focus()

                        End If

                    End If
                End If

            End While

        End If
        Me.dr.Close()

    End Sub
    ''' <summary>
    ''' Shows the partial-stock warning and stores the typed reply in sino, trimmed and upper-cased.
    ''' sino is reset first, so closing the dialog without typing leaves it empty, and callers
    ''' accept that the same as SI.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        Dim f As New frmMensajeSiNo()
        sino = ""

        f.TextBox19.Focus()
        f.Text = "ADVERTENCIA "
        f.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        f.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        f.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        ' The amount held elsewhere is the total minus this branch's stock, rounded to two
        ' decimals.
        f.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2) & ""
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper()
        f.Dispose()

    End Sub
    ''' <summary>
    ''' Shows the total-shortage warning and leaves the reply in sino in the same way as the partial
    ''' dialog. The shortage shown is the requested quantity minus the total stock, for example 12
    ''' minus 10 gives 2.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        Dim CantSuc As Decimal = Me.TxtCantidad.Text
        Dim f As New frmMensajeSiNo()
        sino = ""
        f.TextBox19.Focus()
        f.Text = "ADVERTENCIA "
        f.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        f.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        f.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        f.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(CantSuc - CantStockTotal, 2) & ""

        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Asks whether to print and prints to a single printer. On a discount greater than 0 it first
    ''' asks for discount confirmation, whose outcome reaches the report through sino.
    ''' </summary>
    Private Sub ImprimirComprobante()

        Dim f As New frmMensaje()
        f.lblMensaje.Text = "Desea imprimir este Comprobante"
        f.ShowDialog()
        If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            sino = ""

            If porcen > 0 Then
                ConfirmarImpresiondescuento()
            End If

            ' The printer is looked up by the voucher type Tag only when none is cached. The last
            ' row read wins. Errors are swallowed, so a failed lookup ends in the no-printer
            ' message.
            If Principal.nomImpresora = "" Then
                Try

                    Me.dr = sentdetpc.Ultimo(Me.TxtTipoComprobante.Tag, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While Me.dr.Read

                            Principal.nomImpresora = dr.Item("impresora")

                        End While
                    Catch
                    Finally

                        Me.dr.Close()

                    End Try

                Catch
                End Try
            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else


                Impfactura(Principal.nomImpresora)
            End If
        End If
        f.Dispose()

    End Sub
    ''' <summary>
    ''' Turns the voucher type text into its code through Validar_Tabla and loads both printer names
    ''' for that code, this machine and this branch. Any error is swallowed, leaving the cached
    ''' names as they were.
    ''' </summary>
    Private Sub Traerimpresora()

        Dim codcomprobante As Integer
        codcomprobante = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TxtTipoComprobante.Text, Principal.EmpCodigo, True)


        Try
            Me.dr = sentdetpc.Ultimo(codcomprobante, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
            Try
                While Me.dr.Read
                    Principal.nomImpresora = dr.Item("impresora")
                    Principal.nomImpresora2 = dr.Item("impresora2")

                End While
            Catch
            Finally

                Me.dr.Close()
            End Try
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' A two-printer variant of the print routine. It always refreshes the printers from the
    ''' voucher type text first, and falls back to a lookup by the voucher Tag only if no name came
    ''' back.
    ''' </summary>
    Private Sub ImprimirComprobante2()

        Dim f As New frmMensaje()
        f.lblMensaje.Text = "Desea imprimir este Comprobante"
        f.ShowDialog()
        If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            Call Traerimpresora()
            sino = ""
            ' Discount confirmation is asked only for the CON and CRE voucher types, and only when
            ' porcen is greater than 0.
            If Me.TxtTipoComprobante.Text.Trim = "CON" Or Me.TxtTipoComprobante.Text.Trim = "CRE" Then

                If porcen > 0 Then
                    ConfirmarImpresiondescuento()
                End If
            End If

            If Principal.nomImpresora = "" Then
                Try

                    Me.dr = sentdetpc.Ultimo(Me.TxtTipoComprobante.Tag, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While Me.dr.Read

                            Principal.nomImpresora = dr.Item("impresora")
                            Principal.nomImpresora2 = dr.Item("impresora2")


                        End While
                    Catch
                    Finally

                        Me.dr.Close()

                    End Try

                Catch
                End Try
            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Traerdatosempresa()

                Impfactura2(Principal.nomImpresora, Principal.nomImpresora2)
            End If
        End If
        f.Dispose()


    End Sub

    ''' <summary>
    ''' Builds the report from the application folder and prints one copy to the given printer. The
    ''' data comes from ImpfacturaNUEVO for the current sale code, with canDecimales, TextBox22 and
    ''' sino passed through.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)

        Dim ruta As String
        Dim reporte As String
        Dim fun As New Funcion.Sistema
        Dim InfFactura As New SentInformes.Informes
        ruta = fun.AppPath(False)
        With ruta
            Try
                ' A path ending in "bin" loses those three letters plus the separator before them,
                ' for example "D:\Prog\bin" becomes "D:\Prog". That way the schema file is looked
                ' for next to the project rather than inside bin.
                Dim car As String = ruta.Substring(ruta.Length - 3, 3)

                If car = "bin" Then
                    ruta = ruta.Substring(0, ruta.Length - 4)
                End If
            Finally

            End Try
        End With
        reporte = ruta
        Dim oRep As New ReportDocument
        oRep.Load(reporte)

        Dim nomArchi As String
        nomArchi = ruta
        nomArchi = nomArchi + "\DsBalance.xsd"
        oRep.SetDataSource(InfFactura.ImpfacturaNUEVO(nomArchi, Principal.EmpCodigo,
                                                   Principal.EmpDescripcion,
                                                   Principal.SucCodigo,
                                                   Principal.SucDescripcion,
                                                   TxtCodventa.Text, canDecimales, TextBox22.Text, sino))

        oRep.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy with collation off. The two zero page arguments select every page.
        oRep.PrintToPrinter(1, False, 0, 0)
        oRep.Close()
        oRep.Dispose()

    End Sub
    ''' <summary>
    ''' Checks the discount only while the save button is enabled and still reads "&amp;Grabar". An
    ''' empty field is treated as 0. porcen is updated before the 100 % check, so it keeps a
    ''' rejected value too.
    ''' </summary>
    Private Sub txtdescuento_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescuento.Validated
        If CmdGrabar.Enabled Then
            If CmdGrabar.Text = "&Grabar" Then
                If Me.TxtDescuento.Text.Length = 0 Then
                    Me.TxtDescuento.Text = 0
                End If
                Me.porcen = Me.TxtDescuento.Text

                If Me.TxtDescuento.Text > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    Me.TxtDescuento.Focus()
                Else
                    Me.autorizadescu = 1

                    ' With tipoprecio 1 the limit is the machine's maximum discount. Otherwise
                    ' PorcientoDescuento is added to it: with 5 and 10, a discount of 20 exceeds
                    ' 15 and files an authorization request. The handler then shows the warning,
                    ' refocuses the field and leaves without recalculating.
                    If tipoprecio = 1 Then
                        If porcen > sentautorizacion.MaximoDescuento(Me.TxtTipoComprobante.Tag, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo) Then
                            sentautorizacion.Solicitud_NUEVA_Condicion(CLng(Principal.IpMaquina),
                                                                       Principal.EmpCodigo,
                                                                       Principal.SucCodigo,
                                                                       Me.TxtCondicionPago.Tag,
                                                                       Me.TxtCliente.Tag,
                                                                       Principal.UsuCodigo,
                                                                       Me.TxtTotalFactura.TxtMonedaBase,
                                                                       Me.TxtDescuento.Text,
                                                                       False,
                                                                       False,
                                                                       True)

                            Mensaje("UD. necesita autorización para realizar este Descuento")
                            Me.TxtDescuento.Focus()
                            Exit Sub
                        End If
                    Else
                        If porcen > PorcientoDescuento + sentautorizacion.MaximoDescuento(Me.TxtTipoComprobante.Tag,
                                                                                          IpMaquina,
                                                                                          Principal.EmpCodigo,
                                                                                          Principal.SucCodigo) Then
                            sentautorizacion.Solicitud_NUEVA_Condicion(CLng(Principal.IpMaquina),
                                                                       Principal.EmpCodigo,
                                                                       Principal.SucCodigo,
                                                                       Me.TxtCondicionPago.Tag,
                                                                       Me.TxtCliente.Tag,
                                                                       Principal.UsuCodigo,
                                                                       Me.TxtTotalFactura.TxtMonedaBase,
                                                                       Me.TxtDescuento.Text,
                                                                       False,
                                                                       False,
                                                                       True)

                            Mensaje("UD. necesita autorización para realizar este Descuento")
                            Me.TxtDescuento.Focus()
                            Exit Sub
                        End If
                    End If

                    ' Within the limit, existing detail lines are repriced with the new discount.
                    ' An empty detail needs no recalculation.
                    If detVentas.Rows.Count > 0 Then
                        RecalculoDescuento()
                    End If

                End If
            End If
        End If

    End Sub


    Private Sub CmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Opens the shared product search. When a key other than 0 comes back, it fills the product
    ''' code and description from the values the search left in MdBuscador.
    ''' </summary>
    Public Sub Buscar()
        '.                                   NombreTabla     ,  Campo descripcion  ,    Campo CodigoNumerico  Condicion
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA",
                                       "",
                                       "", "", "", "", "", "", "", "", "", "", "", "", "")

        If Not MdBuscador.Campo_clave_tablas = 0 Then
            Me.TxtProducto.Text = MdBuscador.Campo_numero_tablas
            Me.TxtProductoDescripcion.Text = MdBuscador.Campo_descripcion_tablas
        End If

    End Sub

    ''' <summary>
    ''' Sets the shared Principal search fields that the BuscarCodigo dialog reads, listing each
    ''' product with its line name. The key is reset to 0 first, so a cancelled dialog leaves 0 for
    ''' callers to test.
    ''' </summary>
    Public Sub Buscar_producto()
        Dim f As New BuscarCodigo()

        Dim sentfuncion As New Funcion.Funcion

        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"

        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        f.sentencia_where = "P.CODEMPRESA = "
        f.Text = "Producto"

        f.ShowDialog()


        If f.DialogResult = System.Windows.Forms.DialogResult.OK Then

            Dim res As parametros
            res = f.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If

        f.Dispose()

    End Sub
    ''' <summary>
    ''' Searches past sales, listing each sale by number with CONTADO or CREDITO from MODALIDADPAGO
    ''' 0 or 1, and its date in dd/mm/yyyy form (SQL Server style 103). Sales with ESTADO 5 are
    ''' excluded, and the sale type must match Tipoventaneta.
    ''' </summary>
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V /*, PRESUPUESTOVENTAS PRS*/  ",
                                       "(RTRIM(V.NUMVENTA) + ' - ' + CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)",
                                       "CODVENTA", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                                       "Ventas", "V.ESTADO <> 5 AND V.tipoventaneta= " & Me.Tipoventaneta & " /* AND V.tipoprecio = " & Me.tipoprecio & " and PRS.CODVENTAS = V.CODVENTA AND " & vbCrLf & " ISNULL(PRS.CONANTICIPO, 0) = " & Math.Abs(Val(Me.VentaAnticipo)) & "*/" & "  " & " AND V.CODEMPRESA = ",
                                       "", "", "", "", "", "", "", "", "", "", "", "")

        ' For a chosen sale, the key is stored in Codigos(1) and in the sale code field before
        ' VerificarDatos runs. Bindings are then loaded for that key, and the customer balance is
        ' refreshed last.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            Me.Codigos(1) = MdBuscador.Campo_clave_tablas
            Me.TxtCodventa.Text = MdBuscador.Campo_clave_tablas
            CargarDatos = True
            VerificarDatos()

            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
            Me.CargarDatos = True

            Call Saldocliente()
        End If


    End Sub
    ''' <summary>
    ''' A generic version of the product search for any table and field names. It leaves the
    ''' selected key in MdBuscador.Campo_clave_tablas, or 0 if the dialog is not confirmed with OK.
    ''' </summary>
    Public Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim f As New BuscarCodigo()
        MdBuscador.Campo_clave_tablas = 0

        Dim sentfuncion As New Funcion.Funcion

        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo



        Principal.NombretablaBus = nombre_tabla

        MdBuscador.Campo_clave_tablas = "0"

        f.Text = nombre_tabla
        f.ShowDialog()

        If f.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim res As parametros = f.ResultadoBusqueda

            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If
        f.Dispose()

    End Sub
    ''' <summary>
    ''' Picks a selling price in up to five passes, each looser than the last. Pass 1 needs customer
    ''' type, main currency and priority. Pass 2 drops priority. Passes 3 and 4 accept the
    ''' currencies in TextBox15 and TextBox16, and pass 5 accepts any currency for the customer
    ''' type.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim ds As DataSet = sentVentas.PreciosProducto(codigo, Principal.EmpCodigo).DataSet
        Me.detPrecio = ds.Tables("Table")
        Dim fila As Integer
        Dim PrioridadPago As Integer
        Dim Precio As Decimal
        Dim cotiprecio As Decimal
        Dim codmoneda As Long
        Precio = 0
        For pass = 1 To 5
            For fila = 0 To detPrecio.Rows.Count - 1

                codmoneda = detPrecio.Rows(fila).Item("codmoneda")

                ' These run for each row's own currency before that row is tested, so the rate
                ' fields read in passes 3 to 5 follow the current row.
                Call DecimalPrecio(codmoneda)
                Call CotizacionMonedaPrecio(codmoneda)

                txtPrecio.Text = detPrecio.Rows(fila).Item("precioventa")
                cotiprecio = txtPrecio.Text

                Select Case pass
                    Case 1
                        'Precio Normal
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente And detPrecio.Rows(fila).Item("codmoneda") = TxtMonedaPrincipal.Tag And detPrecio.Rows(fila).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("precioventa")


                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Precio = txtPrecio.Text
                            ' Setting pass to 5 and leaving the current scan of rows ends the
                            ' outer loop, so no looser pass runs after a match.
                            pass = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente And detPrecio.Rows(fila).Item("codmoneda") = TxtMonedaPrincipal.Tag Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("precioventa")

                            txtPrecio.TextoSQL(txtPrecio.Text)

                            Precio = txtPrecio.Text
                            pass = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente And detPrecio.Rows(fila).Item("codmoneda") = TextBox15.Tag Then


                            Dim cot, cot2 As Decimal
                            cot = TxtCotizacion1.Text
                            cot2 = TxtMoneda24.Text
                            ' A foreign-currency price is converted as price times TxtMoneda24
                            ' divided by TxtCotizacion1, then adjusted to canDecimales. For
                            ' example, 10 times 2 divided by 4 gives 5.
                            txtPrecio.Text = sentfuncion.Ajuste(cotiprecio * cot2 / cot, canDecimales)
                            Precio = txtPrecio.Text


                            pass = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente And detPrecio.Rows(fila).Item("codmoneda") = TextBox16.Tag Then

                            Dim cot, cot2 As Decimal
                            cot = TxtCotizacion1.Text
                            cot2 = TxtMoneda24.Text
                            txtPrecio.Text = sentfuncion.Ajuste(cotiprecio * cot2 / cot, canDecimales)
                            Precio = txtPrecio.Text


                            pass = 5
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente Then

                            Dim cot, cot2 As Decimal
                            cot = TxtCotizacion1.Text
                            cot2 = TxtMoneda24.Text
                            txtPrecio.Text = sentfuncion.Ajuste(cotiprecio * cot2 / cot, canDecimales)
                            Precio = txtPrecio.Text

                            ' Pass 5 does not leave the row scan, so when several rows match the
                            ' customer type, the last one's price is kept.
                            pass = 5

                        End If
                End Select
            Next
        Next
        ' Precio starts at 0 and stays 0 when no row matches.
        TxtProductoPrecio.Text = Precio
        TxtProductoPrecio.TextoSQL(TxtProductoPrecio.Text)
    End Sub
    ''' <summary>
    ''' Adds up the customer's invoice and promissory-note balances, each row's saldo times its
    ''' cotizacion1. For example, 50 at rate 2 plus 30 at rate 1 gives 130.
    ''' </summary>
    Private Sub SaldoclienteSoloFacturayPagare()
        Dim txt As New SentSaldoCliente.SaldoCliente
        totalsaldo = 0
        Me.dr = txt.SaldoFactura(TxtCliente.Tag, Principal.EmpCodigo)
        While Me.dr.Read()

            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))

        End While
        dr.Close()
        Me.dr = txt.SaldoPagare(TxtCliente.Tag, Principal.EmpCodigo)
        While Me.dr.Read()

            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))

        End While
        dr.Close()
        ' Bindings are cleared so that the computed total is not replaced by a bound value.
        Me.TxtSaldoCliente.DataBindings.Clear()
        Me.TxtSaldoCliente.Text = totalsaldo

        TxtSaldoCliente.TextoSQL(Me.TxtSaldoCliente.Text)

    End Sub

End Class
End Namespace
