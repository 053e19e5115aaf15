' Backs a sales-quote form with field-to-field keyboard navigation, lookup popups, vendor checks,
' stock checks on the entered quantity, print prompts and a product search whose price column is
' built as SQL text. Edit mode is recognised by cmdGrabar being enabled with the caption "&Grabar"
' or "&GrabarMod."; Option Compare Text makes those caption comparisons case-insensitive. Pairs of
' radio buttons and hidden text boxes mirror each other through their change events. Handlers
' share form-level state: the reader dr, the answer fields sino and implx, the printer names, and
' the configuration flags loaded by CargarPresupuestoConfig, of which StockNegativo steers
' TxtMoneda3_Validated.
Option Compare Text

Imports Microsoft.VisualBasic.ControlChars
Imports BD
Imports BD.SqlConexion
Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq
Imports LaMarvin.Windows.Forms
Imports SentCliente
Imports SentDetallePC
Imports sentventas
Imports System.Windows.Forms
Imports System
Imports System.Net.Mail
Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves to TxtMoneda17. An asterisk (42) opens the vendor lookup instead of being typed.
    ''' A non-zero key from the lookup means a vendor was picked, and its key, number and
    ''' description go into Tag, Text and Label29.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keynum As Short
        keynum = Asc(e.KeyChar)
        If keynum = 13 Then   ' enter
            Me.TxtMoneda17.Focus()
        End If
        If keynum = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Zeroing keynum makes the check below mark the asterisk as handled, so it never
            ' reaches the box. Enter is left unhandled.
            keynum = 0
        End If
        If keynum = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Arrow keys walk the field chain: Up returns to TextBox2, Down goes on to TxtMoneda17, the
    ''' same target as Enter.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Me.TxtMoneda17.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs only in edit mode. It uppercases the code, clears the description label and shows
    ''' whatever message validacion_codigo_tabla_dependiente returns. It then reads ESTADOVENDEDOR
    ''' for the key in TextBox7.Tag, with ISNULL turning a missing state into 0. A result of 1 is
    ''' treated as inactive: the user is warned twice and Nuevo resets the form.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
                Dim ES_ACTIVO As Integer = 0
                ES_ACTIVO = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                If ES_ACTIVO = 1 Then
                    Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    Nuevo()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' There is no Handles clause, so this runs only when attached with AddHandler. Enter sends
    ''' focus to the save button.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keynum As Short
        keynum = Asc(e.KeyChar)
        If keynum = 13 Then   ' enter
            Me.cmdGrabar.Focus()
        End If
        If keynum = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter jumps to txtFocus, while the arrow handler below sends Down to TextBox9 instead.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim keynum As Short
        keynum = Asc(e.KeyChar)
        If keynum = 13 Then   ' enter
            txtFocus.Focus()
        End If
        If keynum = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' While the detail grid detPresupuestoVentas is empty, the choice is written to TextBox11: 1
    ''' when RadioButton3 is checked, 0 otherwise. Once lines exist, edit mode only shows a notice
    ''' and TextBox11 keeps its earlier value.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled = True And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = True Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RadioButton3_CheckedChanged for the other button of the pair. RadioButton4 checked
    ''' gives 0, unchecked gives 1, under the same empty-grid rule.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled = True And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = True Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' RadioButton1 checked writes 0 to TextBox13 and unchecked writes 1. This pair is not gated on
    ''' the detail grid.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverse direction of the TextBox11 link. Only a value of exactly 1 selects RadioButton3, so
    ''' blank, "0" or "2" all select RadioButton4. Setting the radios fires their CheckedChanged
    ''' handlers, which write the same value back, and the loop stops because the text does not
    ''' change.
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
    ''' Reverse link for TextBox13: 1 selects RadioButton2; any other value, including blank,
    ''' selects RadioButton1.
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

    ''' <summary>
    ''' Loads the company's quote settings into form fields. If several rows come back, the last one
    ''' wins. Any error is swallowed and the earlier values stay. The inner Finally closes the
    ''' reader once it has been opened.
    ''' </summary>
    Sub CargarPresupuestoConfig()
        Try
            dr = sentPresupuestoVenta.BuscarConfiguracion(EmpCodigo)

            Try
                While dr.Read

                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                End While
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception

        End Try
    End Sub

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
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checks the entered quantity against stock for the product key in TextBox9.Tag. With
    ''' StockNegativo = 0, the branch must hold a positive amount at least equal to the quantity.
    ''' Otherwise, exceeding the company total and exceeding only the branch amount each trigger a
    ''' confirmation. Example with branch 5 and total 12: quantity 8 takes the partial path;
    ''' quantity 15 takes only the total path, because 15 ≤ 12 fails.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        ' A blank quantity becomes 0 so that CDbl below does not fail.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        ' The reader is opened before the Try, and the Finally below closes it after the row loop.
        dr = sentPresupuestoVenta.Producto_Sucursal(Val(TextBox9.Tag), SucCodigo)
        Try


        Dim cantidadSucursalActual, Cantidad, cantidadGeneral As Decimal

        Cantidad = TxtMoneda3.Text
        ' The company-wide total is fetched once and reused for every branch row.
        cantidadGeneral = SentVentas.ExistenciaTotalProducto(TextBox9.Tag, EmpCodigo)

        While dr.Read
            cantidadSucursalActual = dr.Item("cantidad")
            If StockNegativo = 0 Then
                If cantidadSucursalActual > 0 Then
                    If CDbl(TxtMoneda3.Text) > Convert.ToDouble(cantidadSucursalActual) Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        Me.TextBox9.Focus()
                    End If
                Else
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                End If
            Else
                If CDbl(TxtMoneda3.Text) > Convert.ToDouble(cantidadGeneral) Then
                    confirmarVentaMercaderiaSinStock2(cantidadGeneral)

                    ' sino is the shared answer field, read after the confirmation call. "SI" or
                    ' empty both count as acceptance. Stock is shown only for a real product key
                    ' while EstadoDetalle is 0.
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    End If

                End If
                If CDbl(TxtMoneda3.Text) > Convert.ToDouble(cantidadSucursalActual) And CDbl(TxtMoneda3.Text) <= Convert.ToDouble(cantidadGeneral) Then
                    confirmarVentaMercaderiaSinStockParcial(cantidadSucursalActual, cantidadGeneral)

                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    Else
                        ' Declining the partial-stock sale clears the detail entry and returns
                        ' focus to the product code.
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If

                End If
            End If
        End While
        Finally
            dr.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Asks whether to print, then resets sino and implx before the optional discount prompt. When
    ''' no printer name is held yet, it loads one from the last record for this quote, machine IP,
    ''' company and branch. A read error leaves the name empty and only a message is shown. A name
    ''' found once stays set, so later calls skip the lookup.
    ''' </summary>
    Private Sub ImprimirPresupuesto()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Presupuesto ??"
        msg.ShowDialog()
        If msg.DialogResult = DialogResult.Yes Then
            sino = ""
            implx = ""
            If CONSULTADESC > 0 Then
                confirmarImpresiondescuento()
            End If

            ' When a debugger is attached, the printer name on Principal is set to the PDF
            ' printer.
            If Debugger.IsAttached Then
                Principal.nomImpresora = "Microsoft Print To PDF"
            End If

            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                            nomImpresora2 = dr.Item("impresora2")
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
                ImpPresupuesto(nomImpresora, nomImpresora2)
            End If
        End If
        ' The dialog is disposed only after its DialogResult has been read.
        msg.Dispose()

    End Sub
    ''' <summary>
    ''' The Yes button is relabelled "Sin Membrete", so Yes sets implx to "SI". Any other close,
    ''' including "Con Membrete", sets "NO".
    ''' </summary>
    Private Sub impresionlx()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Presupuesto en formato"
        msg.cmdSi.Text = "Sin Membrete"
        msg.cmdNo.Text = "Con Membrete"
        msg.ShowDialog()
        implx = ""
        msg.lblMensaje.Focus()
        msg.ActiveControl = msg.lblMensaje
        msg.lblMensaje.Select()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            implx = "SI"
        Else
            implx = "NO"
        End If
        msg.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarPresupuestoXNumero()
    End Sub
    ''' <summary>
    ''' Runs the product lookup, then binds TextBox9.Text to the NUMCODIGO column returned for the
    ''' chosen key. Existing bindings are cleared first because WinForms throws when a second
    ''' binding is added for the same property.
    ''' </summary>
    Public Sub buscar()
        Dim MyDS As New DataSet
        Dim PrimerBinding As String
        Dim SegundoBinding As String

        buscar_producto()
        TextBox9.DataBindings.Clear()
        'Carga de Producto
        MyDS.Dispose()
        MyDS.Clear()
        MyDS = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
        PrimerBinding = "Text"
        SegundoBinding = "Table.NUMCODIGO"
        TextBox9.DataBindings.Add(New Windows.Forms.Binding(PrimerBinding, MyDS, SegundoBinding))
    End Sub
    ''' <summary>
    ''' Opens the product lookup with stock summed across branches and a price including IVA. When
    ''' the price's currency differs from TextBox6.Tag, the price is multiplied by the latest rate
    ''' on the quote date and divided by coZero. Example: price 100, rate 7000, coZero 7000, IVA 10
    ''' gives 100 + 10 = 110, rounded to canDecimales. The three calls differ only in the branch
    ''' filter: boutique needs SUCURSALPERTENECE set, sucursal91 applies none, and the default
    ''' accepts a null branch or TextBox17.Tag.
    ''' </summary>
    Private Sub BuscarProductos(ByVal presupuestoBoutique As Boolean, ByVal sucursal91 As Boolean)
        Dim coZero As String
        Dim iva2 As String

        ' Converts the rate text from dot-thousands and comma-decimals to SQL form, so "1.234,56"
        ' becomes "1234.56".
        coZero = TxtMoneda1.Text
        coZero = coZero.Replace(".", "")
        coZero = coZero.Replace(",", ".")

        ' A zero rate becomes 1 because coZero is the divisor in the converted price.
        If Val(coZero) = 0 Then
            coZero = "1"
        End If

        ' With CALCIVA = 0 the rate comes from TxtMoneda19; otherwise TxtMoneda22 is read through
        ' CDec, and both then get the same separator swap.
        If CALCIVA = 0 Then
            iva2 = TxtMoneda19.Text
        Else
            iva2 = CDec(TxtMoneda22.Text)
        End If

        iva2 = iva2.Replace(".", "")
        iva2 = iva2.Replace(",", ".")

        ' Only invariant-culture numbers reach the SQL text. Text that fails to parse becomes 1
        ' for the divisor and 0 for IVA.
        coZero = ValorNumericoSql(coZero, "1")
        iva2 = ValorNumericoSql(iva2, "0")
        ' Doubling apostrophes keeps the date inside its SQL string literal for CAST.
        Dim fechaCotizacion As String = TextBox5.Text.Trim.Replace("'", "''")
        If presupuestoBoutique = True Then
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND P.SUCURSALPERTENECE IS NOT NULL AND P.CODEMPRESA = ", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & coZero & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & coZero & " * " & iva2 & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & iva2 & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase) & "", "", "", "", "", "", "")
        Else
            If sucursal91 = True Then
                MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & coZero & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & coZero & " * " & iva2 & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & iva2 & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase) & "", "", "", "", "", "", "")
            Else
                MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND ISNULL(P.SUCURSALPERTENECE, '" & TextBox17.Tag & "') = " & TextBox17.Tag & "  AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & coZero & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & coZero & " * " & iva2 & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & iva2 & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase) & "", "", "", "", "", "", "")
            End If
        End If
        ' A zero key means the lookup was closed without a choice, so the code and description
        ' boxes keep their contents.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Parses with invariant rules, where the point is the decimal mark, and returns the number
    ''' re-rendered the same way. For example, " 12.50 " gives "12.50" and "abc" gives porDefecto.
    ''' </summary>
    Private Function ValorNumericoSql(ByVal valor As String, ByVal porDefecto As String) As String
        Dim numero As Decimal
        If Decimal.TryParse(valor, NumberStyles.Number, CultureInfo.InvariantCulture, numero) Then
            Return numero.ToString(CultureInfo.InvariantCulture)
        End If
        Return porDefecto
    End Function

End Class
End Namespace
