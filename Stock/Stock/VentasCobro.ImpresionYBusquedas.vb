' Drives the sale and collection form's mode toggles, arrow-key movement between fields, stock and
' quantity-discount checks on a product line, ticket and invoice printing, and the product and
' sale lookups. Radio-button pairs are mirrored into TextBox11 and TextBox13 as 0 or 1, and those
' text boxes' change handlers set the pairs back, so code can drive either side. Lookups share
' form-level fields: a search resets Campo_clave_tablas to 0, and callers read it with
' Campo_numero_tablas and Campo_descripcion_tablas after the dialog closes, treating 0 as nothing
' chosen. A resolved printer name stays in nomImpresora, and later prints reuse it.
Imports System.Data.SqlClient
Imports System.Globalization

Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

#Region "Variables Cobro"

#End Region

#Region "Inicio"

    ''' <summary>
    ''' The mode kept in TextBox11 can only change while saving is enabled and no detail rows exist.
    ''' Unchecking RadioButton4 writes 1, and TextBox11_TextChanged then checks RadioButton3.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then

            If Not RadioButton4.Checked Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If

        Else
            ' The captions include the ampersand access-key marker, so the message shows only in
            ' these two save modes and only once detail lines are loaded.
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' RadioButton1 checked writes 0 and shows Button2. Since RadioButton2 checked writes "1" for
    ''' the same box, both handlers leave TextBox13 with the same value whichever fires first.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If Not RadioButton1.Checked Then
                TextBox13.Text = 1
                Button2.Visible = False
            Else
                TextBox13.Text = 0
                Button2.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' RadioButton2 is the credit choice, as Imprimir_Ticket reads it. Checking it loads the first
    ''' due date and moves focus to TextBox26. Unchecking it clears the payment-form fields through
    ''' LimpiaFormaPago.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If Not RadioButton2.Checked Then
                TextBox13.Text = "0"
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                TextBox26.Focus()
                CargarPrimerVencimiento()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Val of the trimmed text decides. Only exactly 1 selects RadioButton3; empty text (Val gives
    ''' 0) or any other number such as 2 selects RadioButton4.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Only a value of 1 selects RadioButton2, the credit side. Empty text or any other number
    ''' falls back to RadioButton1.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Enter (13) anywhere in the group jumps to TxtMoneda14, and a null character (0) is
    ''' swallowed.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda14.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the company's sales settings into form-level fields. If several rows come back, the
    ''' last one wins. If none come back or the query fails, the fields keep their earlier values.
    ''' The Finally block closes the reader whether or not a read fails.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                    Clienteconf = dr("CLIENTE")
                End While
            Catch ex As Exception

            Finally
                dr.Close()
            End Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The arrow keys move focus between neighbouring fields. Up goes to the field above and Down
    ''' to the field below.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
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

    ''' <summary>
    ''' Both arrow keys send focus to TextBox26, so the arrows never move to other fields from here.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrow keys on TextBox22 go to NumericUpDown1.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs once the quantity is accepted. Empty text becomes 0. Stock for the product in
    ''' TextBox9.Tag at the branch in txtNumSucursal.Tag is then checked. When StockNegativo is 0,
    ''' zero or negative stock, or a quantity above stock, shows a warning and returns focus to the
    ''' product code; it does not block the line. Afterwards the quantity-discount rule is applied.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)

        Dim cantConsultar As Decimal
        ' The quantity is captured once before the loop. The conversion from text uses the current
        ' culture.
        Dim cantidad As Decimal = TxtMoneda3.Text
        While dr.Read

            cantConsultar = dr.Item("cantidad")

            If StockNegativo = 0 Then

                If cantConsultar > 0 Then
                    If CDbl(TxtMoneda3.Text) > cantConsultar Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If

                Else
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                End If


            Else

                If CDbl(TxtMoneda3.Text) > cantConsultar Then
                End If

            End If

        End While


        dr.Close()


        ' The threshold and the extra percent are looked up by barcode text (TextBox9.Text), while
        ' the stock query uses TextBox9.Tag.
        Dim cantMinima As Decimal = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        If cantidad >= cantMinima Then
            Dim porcencant As Decimal = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            ' Example: porcen 5, threshold CANTIDAD 10, porcencantidad 3 and a quantity of 12 give
            ' 8 in TxtMoneda29. A quantity of 9 leaves the field untouched.
            TxtMoneda29.Text = porcen + porcencant
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If

    End Sub

    ''' <summary>
    ''' Prints the sale ticket. While no printer name is known, the loop asks the user. OK looks one
    ''' up from DETPC for this branch, comprobante type and machine address. A name that
    ''' PrinterSettings.IsValid rejects is cleared, so the loop asks again. Cancel leaves the loop
    ''' with no printer, and the ticket is not printed.
    ''' </summary>
    Private Sub Imprimir_Ticket()
        Dim numTimbrado As String
        Dim fecha_validez As String
        While nomImpresora = ""
            Mensaje("No ha seleccionado una impresora")
            Dim retorno As MsgBoxResult = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante")
            If retorno = MsgBoxResult.Ok Then
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina2, EmpCodigo)
                Dim prtDoc As New System.Drawing.Printing.PrintDocument

                prtDoc.PrinterSettings.PrinterName = nomImpresora

                'Verificar que la impresora existe
                If Not prtDoc.PrinterSettings.IsValid Then
                    Mensaje("La impresora especificada no es válida")
                    nomImpresora = ""
                End If

                prtDoc.Dispose()
            Else
                Exit While
            End If
        End While

        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
        Else

            Dim tipoFactura As Long

            ' The two branches differ only in tipoFactura: 1 for credit (RadioButton2) and 0 for
            ' cash. Both pass the cashier name, timbrado number and its validity date.
            If RadioButton2.Checked = True Then

                tipoFactura = 1 'CREDITO
                Dim nomcobrador2 As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket
                ' SQL Server style 103 formats VALIDEZ as dd/mm/yyyy, and a NULL date comes back
                ' as an empty string.
                fecha_validez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                numTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                informe.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, nomcobrador2, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, numTimbrado, fecha_validez, UsuCodigo, tipoFactura, "")

            Else
                tipoFactura = 0 'CONTADO

                Dim nomcobrador2 As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket
                fecha_validez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                numTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                informe.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, nomcobrador2, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, numTimbrado, fecha_validez, UsuCodigo, tipoFactura, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. With no printer cached, it takes the name from sentdetpc.Ultimo
    ''' for this comprobante type, machine, company and branch; if several rows come back, the last
    ''' one wins. The dialog form is disposed on every path, including a No answer.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim v As New frmMensaje
        v.lblMensaje.Text = "¿Desea imprimir este Comprobante?"
        v.ShowDialog()
        If v.DialogResult = Windows.Forms.DialogResult.Yes Then

            If nomImpresora = "" Then

                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While

                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try

            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If

        End If
        v.Dispose()
    End Sub

#Region "Buscar"

    ''' <summary>
    ''' Opens the sale search, which loads the chosen sale into the form.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

#Region "Buscar Producto"
    ''' <summary>
    ''' After the product pick, TextBox9.Text is bound to NUMCODIGO of the rows fetched for the
    ''' chosen key. The earlier binding is cleared first, because adding a second Text binding to
    ''' the same control raises an error.
    ''' </summary>
    Public Sub buscar()
        Dim dsBuscar As New DataSet

        buscar_producto()
        TextBox9.DataBindings.Clear()
        dsBuscar.Dispose()
        dsBuscar.Clear()
        dsBuscar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dsBuscar, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Fills the form-level search fields with product columns, joining product and line names with
    ''' " - ". Campo_clave_tablas is reset to 0 first, so Cancel leaves 0 for callers to test.
    ''' </summary>
    Public Sub buscar_producto()
        Dim f As Form = New BuscarCodigo
        Dim funcion As Funcion.Funcion = New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        DirectCast(f, BuscarCodigo).sentencia_where = "P.CODEMPRESA = "


        f.Text = "Producto"

        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = DirectCast(f, BuscarCodigo).ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        f.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Product search whose extra column is stock summed over every branch, shown with no decimals.
    ''' A product with no stock rows shows 0. A selection copies the barcode and description into
    ''' the line.
    ''' </summary>
    Private Sub BuscarProductos()

        Dim cantStr As String = TxtMoneda1.Text
        cantStr = cantStr.Replace(".", "")
        cantStr = cantStr.Replace(",", ".")

        If cantStr = "0" Then
            cantStr = "1"
        End If
        Dim totivastr As String
        If CALCIVA = 0 Then
            totivastr = TxtMoneda19.Text
        Else
            totivastr = CDec(TxtMoneda22.Text)
        End If

        totivastr = totivastr.Replace(".", "")
        totivastr = totivastr.Replace(",", ".")

        Buscar_Tabla_Ultimo("PRODUCTOS PRO with(nolock)", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO",
               "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS with(nolock) WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")


        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If

    End Sub


    Private Sub BuscarProductosUltimo()

        ' Converts the display format to a point decimal: "1.234,50" loses its thousands dots to
        ' give "1234,50", and the comma then becomes a point, giving "1234.50".
        Dim cantStr As String = TxtMoneda1.Text
        cantStr = cantStr.Replace(".", "")
        cantStr = cantStr.Replace(",", ".")

        ' cantStr is a divisor in the price expression. A zero value, as "0" or "0.00", is replaced by 1.
        If Val(cantStr) = 0 Then
            cantStr = "1"
        End If

        Dim totivastr As String
        ' When CALCIVA is 0 the tax percent comes from TxtMoneda19 as typed. Otherwise TxtMoneda22
        ' is converted to Decimal and back to text before the same dot and comma swap.
        If CALCIVA = 0 Then
            totivastr = TxtMoneda19.Text
        Else
            totivastr = CDec(TxtMoneda22.Text)
        End If

        totivastr = totivastr.Replace(".", "")
        totivastr = totivastr.Replace(",", ".")

        ' Both values are re-parsed in invariant culture before they enter the SQL text, so only a
        ' plain number with a point decimal is embedded. Text that does not parse raises
        ' FormatException here.
        cantStr = NumeroSQL(cantStr)
        totivastr = NumeroSQL(totivastr)

        ' The price column converts a price held in another currency than TextBox6.Tag. It uses
        ' the latest rate on the date in TextBox5, divides by cantStr, adds the tax percent and
        ' rounds to canDecimales. Example: price 10, rate 7000, cantStr 1 and tax 10 give 70000 +
        ' 7000 = 77000. A price already in the sale currency only gets the tax added.
        Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos",
                            "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = " & "'" & tipoprecio & "'" & " AND P.CODEMPRESA =",
                            "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " &
                            "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cantStr & ") + " &
                            "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cantStr & " * " & totivastr & " /100)," & canDecimales & "),18," & canDecimales & ")) " &
                            "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & totivastr & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase),
                            "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If

    End Sub

    ''' <summary>
    ''' Example: "1234.50" returns "1234.50", because Decimal keeps the scale that was typed.
    ''' </summary>
    Private Shared Function NumeroSQL(ByVal texto As String) As String
        Return Decimal.Parse(texto, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Searches sales, excluding ESTADO 5, and lists date (dd/mm/yyyy), number, comprobante type,
    ''' client name, RUC and cédula. On a pick, the key goes to TextBox1 and the bindings are set.
    ''' CargarDatos is raised before CargarDetalle runs, so the detail load sees it set; the client
    ''' balance is refreshed last.
    ''' </summary>
    Public Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                             "V.CODVENTA",
                             "V.NUMVENTA",
                             "Buscar Venta",
                             "V.ESTADO <> 5 AND V.CODEMPRESA = ",
                             "",
                             "",
                             "TC.NUMTIPOCOMPRO", "Tipo Comprobante",
                             "ISNULL(LTRIM(RTRIM(C.APELLIDO)) ,'')+ ' ' + ISNULL(RTRIM(C.NOMBRE),'')", "Cliente",
                             "ISNULL(C.RUC,'')", "RUC",
                             "ISNULL(C.NUMCEDULA,'')", "Cédula")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas

            AsignarDataBindsBuscar(TextBox1.Text)

            CargarDatos = True

            CargarDetalle()

            saldocliente()

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Generic lookup: it takes the table, description column and code columns for the search
    ''' dialog and titles the dialog with the table expression. Campo_clave_tablas holds "0" unless
    ''' the user confirms with OK.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String,
                            ByVal campo_para_busqueda As String,
                            ByVal nombre_campo_codigo As String,
                            ByVal nombre_campo_numcodigo As String)
        Dim f As Form = New BuscarCodigo
        Dim funcion As Funcion.Funcion = New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"

        f.Text = nombre_tabla
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = DirectCast(f, BuscarCodigo).ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        f.Dispose()
    End Sub


End Class
End Namespace
