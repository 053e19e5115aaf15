' Handles the return form's account receipt, balance totals, field validation, discount
' recalculation, delivery table, printing and electronic-document mailing. aplicaReciboaCuenta
' saves a receipt through a CobroCliente form it never shows, by copying this form's header values
' into that form. saldocliente and saldofactura sum data-reader rows into the shared fields
' totalsaldo and totalsaldofactura. Discount entry rewrites every row of detDevolucion and calls
' MakeTotales. MakeDataSetEntrega turns those same rows into detEntrega, so MakeTableEntrega must
' build that table first.
Option Compare Text
Imports System.Data.odbc
Imports stock.Funciones
Imports stock.MDIFrame
Imports stock.FuncionesModulos
Imports stock.BD
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills a new CobroCliente with this form's branch, client, document, currency and
    ''' exchange-rate values, fixes the payment method to "NC" with the given amount, and calls
    ''' Grabar. Success is judged only by whether the receipt form's TextBox1 holds a positive
    ''' number after saving.
    ''' </summary>
    Public Function aplicaReciboaCuenta(importe As Decimal) As Boolean
        Dim form As New CobroCliente
        form.Texto()
        form.Nuevo()
        form.TextBox2.Text = TextBox11.Text
        form.TextBox2.Tag = TextBox11.Tag
        form.Label9.Text = Me.Label30.Text
        form.TextBox3.Text = TextBox2.Text
        form.TextBox3.Tag = TextBox2.Tag
        form.Label10.Text = Me.Label19.Text
        form.TextBox4.Text = TextBox3.Text
        form.TextBox4.Tag = TextBox3.Tag
        form.Label11.Text = Me.Label20.Text
        form.TextBox5.Text = TextBox4.Text
        form.TextBox9.Text = TextBox5.Text
        form.TextBox30.Text = TextBox5.Text
        form.TextBox6.Text = TextBox6.Text
        form.TextBox6.Tag = TextBox6.Tag
        form.Label12.Text = Me.Label21.Text

        ' These implicit conversions from text to Decimal raise an exception on empty or
        ' non-numeric text, and nothing in this function catches it.
        Dim girado As Decimal = Me.TxtMoneda1.Text
        Dim cotizado As Decimal = Me.TxtMoneda2.Text

        form.TxtMoneda25.TextoSQL(girado)
        form.TxtMoneda26.TextoSQL(cotizado)

        ' The same importe also goes to TxtMoneda4 below. The first two fields then pass their
        ' displayed text on to TextoSQL.
        form.TxtMoneda1.Text = importe
        form.TxtMoneda3.Text = importe
        form.TxtMoneda1.TextoSQL(form.TxtMoneda1.Text)
        form.TxtMoneda3.TextoSQL(form.TxtMoneda3.Text)


        form.TextBox51.Text = "NC"
        form.TextBox24.Text = ""
        ' A Tag of 0 is treated as "not found". In that case only a message and a focus request
        ' follow, and the function still goes on to fill the remaining fields and call Grabar.
        form.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", form.TextBox51.Text, EmpCodigo, True)
        If form.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            form.TextBox51.Focus()
        Else
            form.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", form.TextBox51.Text, EmpCodigo, True)
        End If

        form.TextBox50.Text = TextBox6.Text
        form.TextBox50.Tag = TextBox6.Tag
        form.TextBox25.Text = Me.Label21.Text
        form.TxtMoneda5.Text = TxtMoneda1.Text
        form.TxtMoneda6.Text = TxtMoneda2.Text
        form.TxtMoneda4.Text = importe
        ' This is a three-step lookup. The client number in TextBox2 gives the client's
        ' CODCOBRADOR key, stored in the Tag. That key gives the collector number shown in
        ' TextBox10, and that number gives the trimmed collector name.
        form.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
        form.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", form.TextBox10.Tag, EmpCodigo, True)
        form.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", form.TextBox10.Text, EmpCodigo, True)
        form.TextBox26.Visible = True
        form.TextBox27.Visible = True
        form.TextBox28.Visible = True
        form.TextBox26.Text = TextBox3.Text
        form.TextBox26.Tag = TextBox3.Tag
        form.TextBox27.Text = Me.Label20.Text
        form.TextBox28.Text = TextBox4.Text

        ' Both items are cleared and then item 0 is checked, so item 0 ends up the only checked
        ' one whatever its earlier state. The selection is then moved to item 1.
        form.CheckedListBox1.SetItemChecked(0, False)
        form.CheckedListBox1.SetItemChecked(1, False)
        form.CheckedListBox1.SetItemChecked(0, True)
        form.CheckedListBox1.SelectedIndex = 1
        form.TextBox12.Text = "0"

        ' cargaFormaPago runs after the payment method and amounts are set, just before Grabar.
        form.cargaFormaPago()

        form.Grabar()
        ' Val returns 0 for empty or non-numeric text, so this returns False in those cases. For
        ' example, a receipt number "125" gives True.
        If Val(form.TextBox1.Text) > 0 Then
            Return True
        Else
            Return False

        End If


    End Function

    ''' <summary>
    ''' Resets totalsaldo and adds up SALDOCLIENTE over every row returned for the client key in
    ''' TextBox2.Tag and the date text in TextBox5. With no rows the total stays 0. The CLng
    ''' conversion runs before the Try, so its failure is not handled here.
    ''' </summary>
    Private Sub saldocliente()

        totalsaldo = 0
        dr = sentDevolucion.SaldoCliente(CLng(TextBox2.Tag), EmpCodigo, Me.TextBox5.Text)

        ' On a read error the full exception text is shown, and totalsaldo keeps whatever partial
        ' sum it had reached. Finally closes the shared reader either way.
        Try
            Do While dr.Read

                totalsaldo = totalsaldo + dr("SALDOCLIENTE")

            Loop
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            dr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as saldocliente: totalsaldofactura is reset, then the SALDOMONEDAPRINCIPAL
    ''' values of the debits for the sale in existeVenta are summed.
    ''' </summary>
    Private Sub saldofactura()
        totalsaldofactura = 0
        dr = ZalroRex.Debitos_ClienteFactura(Me.existeVenta, EmpCodigo)
        Try
            Do While dr.Read
                totalsaldofactura = totalsaldofactura + dr("SALDOMONEDAPRINCIPAL")
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            dr.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Lookups run only while cmdGrabar is enabled. The seller code is upper-cased, then resolved
    ''' to a key in the Tag and a description in Label29.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If Me.cmdGrabar.Enabled = True Then
            TextBox13.Text = TextBox13.Text.ToUpper()
            Me.Label29.Text = ""
            TextBox13.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo, True)
            If TextBox13.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox13.Focus()
            Else
                Me.Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo, True)
            End If
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        ' Enter (13) moves focus to TextBox17. An asterisk (42) opens the seller search, and a
        ' result with a nonzero key sets Tag and Text. kascii is then zeroed so the asterisk is
        ' not typed.
        Dim kascii As Short = Asc(e.KeyChar)
        If kascii = 13 Then TextBox17.Focus()
        If kascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox13.Tag = MdBuscador.Campo_clave_tablas
                TextBox13.Text = MdBuscador.Campo_numero_tablas
            End If
            kascii = 0
        End If

        If kascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown

        ' The arrow keys move focus: Up goes to TextBox5, Down to the discount field TxtMoneda17.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' An empty branch code skips validation entirely, so Tag and Label30 keep their previous
    ''' values.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox11.Text.Length = 0 Then Exit Sub
            Label30.Text = ""
            TextBox11.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox11.Text, EmpCodigo, True)
            If TextBox11.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox11.Focus()
            Else
                Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox11.Text, EmpCodigo, True)
            End If
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim kascii As Short = Asc(e.KeyChar)
        ' This is a whitelist of characters. Any key not in Cadena is swallowed; backspace, Enter,
        ' space and the asterisk are allowed through.
        Dim Cadena As String = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(Cadena, Chr(kascii)) = 0 Then
            kascii = 0
        Else
            If kascii = 13 Then
                TextBox2.Focus()
            End If
            ' Unlike the seller search, the branch search also fills the description label
            ' directly from the search result.
            If kascii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox11.Tag = MdBuscador.Campo_clave_tablas
                    TextBox11.Text = MdBuscador.Campo_numero_tablas
                    Label30.Text = MdBuscador.Campo_descripcion_tablas
                End If
                kascii = 0

            End If
        End If
        If kascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up leaves focus on this same box, and Down moves to the client field.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox2.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Turns quantity text such as "1.250,75" into "1250.75" and replaces "0" with "1". It then
    ''' runs the product search, which puts the code in TextBox9 and the description in TextBox10
    ''' when a product is picked.
    ''' </summary>
    Private Sub BuscarProductos()

        Dim cantidad As String = TxtMoneda1.Text

        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        If cantidad = "0" Then
            cantidad = "1"
        End If


        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Applies the percentage in TxtMoneda17 to every return row. The first loop checks each row's
    ''' product state. If any product's state number is "OFE" and the percentage is above 0, porcen
    ''' becomes 0 and the scan stops. The second loop therefore rewrites all rows with a 0%
    ''' discount, and the message comes after.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated

        If Me.cmdGrabar.Enabled = True Then
            If TxtMoneda17.Text.Length = 0 Then TxtMoneda17.Text = 0
            porcen = TxtMoneda17.Text
            Dim totalitem As Decimal
            Dim preciodescuento As Decimal
            Dim montoiva As Decimal
            Dim finvalidar As Boolean
            Dim codproducto As Long
            Dim codestadoproducto As Long
            Dim cantidad As Decimal
            Dim precioventa As Decimal
            Dim contador As Integer
            Dim puedodescontar As Boolean
            If detDevolucion.Rows.Count > 0 Then
                puedodescontar = True
                For contador = 0 To detDevolucion.Rows.Count - 1
                    codproducto = detDevolucion.Rows(contador).Item("codproducto")
                    codestadoproducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, True)
                    finvalidar = sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestadoproducto, EmpCodigo, True) = "OFE"
                    If finvalidar Then
                        If porcen > 0 Then
                            puedodescontar = False
                            porcen = 0
                            Exit For

                        End If
                    End If
                Next
                For contador = 0 To detDevolucion.Rows.Count - 1

                    cantidad = detDevolucion.Rows(contador).Item("cantidad")
                    precioventa = detDevolucion.Rows(contador).Item("precioventabruto")

                    ' Example with precioventabruto 11000, porcen 10 and cantidad 2.
                    ' preciodescuento is 1100, Descuento is 2200 and precioventaneto is 9900, each
                    ' rounded to candecimales.
                    preciodescuento = (precioventa * porcen) / 100
                    preciodescuento = System.Math.Round(preciodescuento, candecimales)

                    totalitem = (cantidad * precioventa * porcen) / 100
                    totalitem = System.Math.Round(totalitem, candecimales)

                    detDevolucion.Rows(contador)("PorDesc") = porcen
                    detDevolucion.Rows(contador)("Descuento") = totalitem
                    detDevolucion.Rows(contador)("precioventaneto") = Me.detDevolucion.Rows(contador).Item("precioventabruto") - preciodescuento

                    ' When IVA applies, the tax-inclusive net price is reduced to a pre-tax price.
                    ' Continuing the example with poriva 10: 9900 / 1.1 gives 9000, and iva = 2 ×
                    ' 9000 × 10 / 100 = 1800. Rows with poriva 0 keep the discounted gross price
                    ' as net, and their iva is not touched.
                    If detDevolucion.Rows(contador).Item("poriva") > 0 Then

                        Dim mimonto As Decimal = System.Math.Round(detDevolucion.Rows(contador).Item("precioventaneto") / ((100 + detDevolucion.Rows(contador).Item("poriva")) / 100), candecimales)

                        detDevolucion.Rows(contador)("precioventaneto") = mimonto

                        montoiva = cantidad * detDevolucion.Rows(contador).Item("precioventaneto") * detDevolucion.Rows(contador)("poriva") / 100
                        If montoiva <= 0 Then
                            montoiva = montoiva
                        End If
                        detDevolucion.Rows(contador)("iva") = montoiva

                    End If

                    ' Totals are recalculated after every row. The values left after the last pass
                    ' cover all rows.
                    MakeTotales()



                Next
                ' By this point the rows already carry the 0% rewrite. The field is then cleared
                ' and refocused.
                If puedodescontar = False Then
                    Mensaje("No puede otorgar descuentos, hay productos en oferta")
                    porcen = 0
                    TxtMoneda17.Text = ""
                    TxtMoneda17.Focus()
                    Exit Sub


                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the product code field TextBox9.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim kascii As Short = Asc(e.KeyChar)
        If kascii = 13 Then TextBox9.Focus()
        If kascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub cmdEnviarMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnviarMail.Click
        Dim CDC As String
        ' Mailing is allowed only when the document's ESTADOSET equals "APROBADO". Under Option
        ' Compare Text that comparison ignores letter case.
        If Principal.sentFunction.Descripcion_Tabla("ESTADOSET", "DEVOLUCIONDE", "CODDEVOLUCION = " & CLng(Val(Me.TextBox1.Text)) & " -------", 1, Principal.EmpCodigo, True) <> "APROBADO" Then
            Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
            Exit Sub
        End If
        Mensaje("Se esta enviando el correo...")
        ' The button is disabled while the approved document identified by CDC is processed, then
        ' enabled again once DocumentoAprobado returns.
        Me.cmdEnviarMail.Enabled = False
        CDC = Principal.sentFunction.Descripcion_Tabla("CDC", "DEVOLUCIONDE", "CODDEVOLUCION = " & CLng(Val(Me.TextBox1.Text)) & " -------", 1, Principal.EmpCodigo, True)


        Dim facturaDE As New FacturacionElectronica.DevolucionDE(Principal.EmpCodigo)
        facturaDE.DocumentoAprobado(CDC)
        Me.cmdEnviarMail.Enabled = True
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub lblDatoComprobanteDE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked
        ' The dialog receives the return number, the electronic-document table data, and the
        ' current user, company and system. Dispose is called explicitly because a form shown with
        ' ShowDialog is not disposed when it closes.
        Dim form As New FacturacionElectronica.DatosComprobanteDE(CLng(Val(TextBox1.Text.Trim)), FacturacionElectronica.DevolucionDE.getDatosTabla(), Principal.UsuCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        form.ShowDialog()
        form.Dispose()
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' CheckBox1 and CheckBox2 cannot both be checked, since checking one clears the other.
        ' Both may still be unchecked.
        If CheckBox1.Checked = True Then
            CheckBox2.Checked = False

        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            CheckBox1.Checked = False


        End If
    End Sub

    Private Sub TxtMoneda16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda16.Validated
        ' An empty additional amount becomes 0 before the totals are recalculated.
        If TxtMoneda16.Text = "" Then
            TxtMoneda16.Text = 0
        End If

        MakeTotales()

    End Sub

    Private Sub TxtMoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim kascii As Short = Asc(e.KeyChar)
        If kascii = 13 Then
            TextBox9.Focus()
        End If
        If kascii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Builds the detEntrega schema in this column order: Lin, CodVenta, CodProducto, Sucursal,
    ''' CantidadEntregada, FechaEntrega, NumRemision, TotalEntrega, NumDevolucion. Quantities, dates
    ''' and totals are held as strings.
    ''' </summary>
    Private Sub MakeTableEntrega()
        Dim Column As DataColumn
        detEntrega = New DataTable("detEntrega")

        Column = New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim CodEntrega As New DataColumn("CodEntrega", Type.GetType("System.String"))
        Dim CodVenta As New DataColumn("CodVenta", Type.GetType("System.Int64"))

        Dim CodProducto As New DataColumn("CodProducto", Type.GetType("System.Int64"))

        Dim Sucursal As New DataColumn("Sucursal", Type.GetType("System.String"))
        Dim CantidadEntregada As New DataColumn("CantidadEntregada", Type.GetType("System.String"))
        Dim NumDevolucion As New DataColumn("NumDevolucion", Type.GetType("System.String"))

        Dim FechaEntrega As New DataColumn("FechaEntrega", Type.GetType("System.String"))
        Dim NumeroRemision As New DataColumn("NumRemision", Type.GetType("System.String"))

        Dim TotalEntrega As New DataColumn("TotalEntrega", Type.GetType("System.String"))

        detEntrega.Columns.Add(Column)
        detEntrega.Columns.Add(CodVenta)
        detEntrega.Columns.Add(CodProducto)
        detEntrega.Columns.Add(Sucursal)
        detEntrega.Columns.Add(CantidadEntregada)
        detEntrega.Columns.Add(FechaEntrega)
        detEntrega.Columns.Add(NumeroRemision)
        detEntrega.Columns.Add(TotalEntrega)
        detEntrega.Columns.Add(NumDevolucion)

    End Sub
    ''' <summary>
    ''' Rebuilds detEntrega with one row per detDevolucion row, using the sale, branch key, date and
    ''' remission number from this form. detEntrega must already exist, because Clear is called on
    ''' it.
    ''' </summary>
    Private Sub MakeDataSetEntrega()

        Dim contador As Integer
        Dim lin As Integer
        Dim codigoproducto As String
        Dim precioventa As Double
        Dim totalentrega As String
        detEntrega.Clear()
        For contador = 0 To detDevolucion.Rows.Count - 1
            ' The table was cleared and rows are only appended, so lin - 1 is always the index of
            ' the row just added.
            lin = detEntrega.Rows.Count + 1
            precioventa = 0
            Dim nRow As DataRow
            nRow = detEntrega.NewRow
            nRow("Lin") = lin
            detEntrega.Rows.Add(nRow)
            detEntrega.Rows(lin - 1)("CodVenta") = Me.existeVenta
            detEntrega.Rows(lin - 1)("CodProducto") = detDevolucion.Rows(contador).Item("CodProducto")
            detEntrega.Rows(lin - 1)("Sucursal") = TextBox11.Tag
            detEntrega.Rows(lin - 1)("FechaEntrega") = TextBox5.Text

            precioventa = detDevolucion.Rows(contador).Item("Cantidad")
            detEntrega.Rows(lin - 1)("CantidadEntregada") = precioventa
            detEntrega.Rows(lin - 1)("NumRemision") = TextBox4.Text
            codigoproducto = sentEntregaMercaderia.Producto_TotalEnt(Me.existeVenta, detEntrega.Rows(lin - 1).Item("CodProducto"), EmpCodigo)
            ' The total delivered comes back as text, and dots are switched to commas. For
            ' example, "12.5" becomes "12,5".
            totalentrega = codigoproducto.Replace(".", ",")
            detEntrega.Rows(lin - 1)("TotalEntrega") = totalentrega
        Next

        ' The second pass caps each quantity at the pending amount for that product. For example,
        ' quantity 5 with 3 pending becomes 3, and with 0 pending becomes 0. Quantity 2 with 3
        ' pending stays 2.
        For contador = 0 To detEntrega.Rows.Count - 1
            Dim cant As Double
            canpendiente = sentEntregaMercaderia.Entrega_Ventas(detEntrega.Rows(contador).Item("CodProducto"), Me.existeVenta).ToString
            cant = detEntrega.Rows(contador).Item("CantidadEntregada")
            If Val(detEntrega.Rows(contador).Item("CantidadEntregada")) >= canpendiente Then
                If canpendiente > 0 Then
                    detEntrega.Rows(contador)("CantidadEntregada") = canpendiente
                Else
                    detEntrega.Rows(contador)("CantidadEntregada") = 0
                End If
            End If


        Next


    End Sub

    Private Sub ImprimirConstancia()


        ' The constancia prints only when a printer name has been chosen. Otherwise a message is
        ' shown and nothing is printed.
        If nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")

        Else

            PrintReportEntrega(nomImpresora)

        End If

    End Sub

    ''' <summary>
    ''' Prints the return document. Margins are set and applied before the data source.
    ''' PrintToPrinter(1, False, 0, 0) prints one uncollated copy of all pages. The report is then
    ''' closed and disposed.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim myPageMargins As PageMargins
        Dim FacturaVenta As New impDevolucionNvoFormato

        myPageMargins = FacturaVenta.PrintOptions.PageMargins
        myPageMargins.bottomMargin = 350
        myPageMargins.leftMargin = 350
        myPageMargins.rightMargin = 350
        myPageMargins.topMargin = 270

        FacturaVenta.PrintOptions.ApplyPageMargins(myPageMargins)

        FacturaVenta.SetDataSource(ImpDevolucion())
        FacturaVenta.PrintOptions.PrinterName = printerName
        FacturaVenta.PrintToPrinter(1, False, 0, 0)
        FacturaVenta.Close()
        FacturaVenta.Dispose()
    End Sub
    ''' <summary>
    ''' Prints the pending-product constancia from ImpEntrega to the given printer, one copy of all
    ''' pages, then releases the report.
    ''' </summary>
    Private Sub PrintReportEntrega(ByVal printerName As String)
        Dim myPageMargins As PageMargins
        Dim ImprimirConstancia As New impConstanciaProductoPendiente
        ImprimirConstancia.PrintOptions.ApplyPageMargins(myPageMargins)

        ImprimirConstancia.SetDataSource(ImpEntrega())
        ImprimirConstancia.PrintOptions.PrinterName = printerName
        ImprimirConstancia.PrintToPrinter(1, False, 0, 0)
        ImprimirConstancia.Close()
        ImprimirConstancia.Dispose()
    End Sub

    ''' <summary>
    ''' Defines the delivery grid's look for a table named "DetEntregaVentas". It has an untitled
    ''' 20-pixel "Ent" column, right-aligned quantity and delivery-number columns, light gray
    ''' alternate rows and pale green selection.
    ''' </summary>
    Private Sub MakeDataStyleDetEntrega()
        Dim GridStyle As New DataGridTableStyle

        GridStyle.MappingName = "DetEntregaVentas"
        GridStyle.AlternatingBackColor = Color.LightGray

        Dim defaultTextBoxColumn As New DataGridTextBoxColumn
        defaultTextBoxColumn.MappingName = "Ent"
        defaultTextBoxColumn.HeaderText = ""

        ' This sets the width of the column.
        defaultTextBoxColumn.Width = 20
        'Add the column style to the DataGridTableStyle
        GridStyle.GridColumnStyles.Add(defaultTextBoxColumn)

        defaultTextBoxColumn = New DataGridTextBoxColumn
        defaultTextBoxColumn.MappingName = "DesSucursal"
        defaultTextBoxColumn.HeaderText = "Sucursal"
        defaultTextBoxColumn.Width = 100
        GridStyle.GridColumnStyles.Add(defaultTextBoxColumn)

        defaultTextBoxColumn = New DataGridTextBoxColumn
        defaultTextBoxColumn.MappingName = "NumRemision"
        defaultTextBoxColumn.HeaderText = "Remision"
        defaultTextBoxColumn.Width = 105
        GridStyle.GridColumnStyles.Add(defaultTextBoxColumn)

        defaultTextBoxColumn = New DataGridTextBoxColumn
        defaultTextBoxColumn.MappingName = "FechaEntrega"
        defaultTextBoxColumn.HeaderText = "Fecha"
        defaultTextBoxColumn.Width = 98
        GridStyle.GridColumnStyles.Add(defaultTextBoxColumn)

        defaultTextBoxColumn = New DataGridTextBoxColumn
        defaultTextBoxColumn.MappingName = "CantidadEntregada"
        defaultTextBoxColumn.HeaderText = "Cant.Entregada"
        defaultTextBoxColumn.Width = 110
        defaultTextBoxColumn.Alignment = HorizontalAlignment.Right
        GridStyle.GridColumnStyles.Add(defaultTextBoxColumn)

        defaultTextBoxColumn = New DataGridTextBoxColumn
        defaultTextBoxColumn.MappingName = "NumReparto"
        defaultTextBoxColumn.HeaderText = "NºReparto"
        defaultTextBoxColumn.Width = 97
        defaultTextBoxColumn.Alignment = HorizontalAlignment.Right
        GridStyle.GridColumnStyles.Add(defaultTextBoxColumn)

        GridStyle.SelectionBackColor = Color.PaleGreen


    End Sub


End Class
End Namespace
