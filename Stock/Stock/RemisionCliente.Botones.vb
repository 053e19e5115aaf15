' Loads a stored client remission into the form, recomputes its totals from the detail lines,
' suggests a product price and handles the toolbar buttons and keyboard entry.
' AsignarDataBindsBuscar reads the record numbered in TextBox1 into dtDescripcion, copies its
' columns into the header controls and then loads the detail lines. MakeTotales sums the rows of
' detDevolucion into the total boxes and keeps dot-decimal strings of the net taxed total and the
' IVA in their Tags. SugerirPrecio searches the product's price rows in seven passes of falling
' strictness and leaves the result in txtPrecio. Enter moves along a fixed chain of fields, and
' '*' opens a lookup whose choice fills the field's Text, its Tag and a description label.
Option Explicit On
Imports System.Data.SqlClient
Imports Stock.Funciones
Imports Stock.ModuloControlCs
Imports Stock.DataGridViewDateBox.Column
Imports EsquemasFacturacionElectronica
Imports FacturacionElectronica
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class RemisionCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the remission numbered in TextBox1 into dtDescripcion and binds each column to its
    ''' control. It then marks a voided remission, reformats the amount boxes and loads the detail
    ''' lines.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        ' These calls run before any binding is added. WinForms rejects a second binding on the
        ' same control property, so each Text and Tag bound below has to be free first.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        ' The query runs before the empty test. An empty TextBox1 is still read with Val giving 0,
        ' and the method then leaves before binding anything.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcionREME(Val(TextBox1.Text.Trim))
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        'DATABINDS
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        ' Text carries the number the user sees and Tag carries the internal code. The same pair
        ' is used below for branch, voucher type, currency, sale voucher, sale and seller.
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMREMISIONCLIENTE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' Called once the currency fields are bound and before any amount box is bound.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTEVENTA"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTEVENTA"))
        Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTEVENTA"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        ' A binding pushes the current row's value into the control when it is added, so TextBox5
        ' already holds ESTADO here. Empty or "0" clears the banner. Any other value shows it in
        ' red bold.
        If TextBox5.Text = "" Or TextBox5.Text = "0" Then
            Label7.Text = ""
        Else
            Label7.Text = "REMISION DE VENTA ANULADA"
            Label7.ForeColor = Color.Red
            Label7.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold _
                            , GraphicsUnit.Point, Byte.MinValue)
        End If

        'DATABINDS
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

        ' The same clearing calls run again, after every binding has pushed its value into its
        ' control.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box is given its own current text through TextoSQL. TxtMoneda9 and
        ' TxtMoneda17 are included even though nothing above binds them.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        ' The detail lines are loaded last, once the header controls hold the record's codes.
        CargarDetalle(0)
    End Sub
    ''' <summary>
    ''' Recomputes the footer from the current detail lines in detDevolucion. It also refills the
    ''' form-level descuentogra and descuentoexe, so anything that reads those totals needs this
    ''' method to have run first.
    ''' </summary>
    Private Sub MakeTotales()
        Dim ImpresionPrecio As Integer = 1
        Dim TotalFactura, Totaltg, Totaltx, TotalGravadaNeta, TotalIva, TotalDescuento As Decimal : Dim Contador As Integer : Dim Dato As Decimal : Dim CantItems As Decimal


        descuentogra = 0
        descuentoexe = 0
        ' The counter runs from 1, so each row is read at Contador - 1. With no rows the loop is
        ' skipped and every total becomes zero.
        For Contador = 1 To detDevolucion.Rows.Count
            Dato = CDec(detDevolucion.Rows(Contador - 1).Item("Exenta"))
            Totaltx = Totaltx + Dato
            Dato = CDec(detDevolucion.Rows(Contador - 1).Item("Gravada"))
            Totaltg = Totaltg + Dato
            Dato = CDec(detDevolucion.Rows(Contador - 1).Item("Iva"))
            TotalIva = TotalIva + Dato

            ' A line's discount counts as taxed when its Iva is above zero and as exempt
            ' otherwise. For example, a line with Iva 10 and Descuento 5 adds 5 to descuentogra.
            If detDevolucion.Rows(Contador - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + CDec(detDevolucion.Rows(Contador - 1).Item("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(detDevolucion.Rows(Contador - 1).Item("Descuento"))
            End If

            Dato = CDec(detDevolucion.Rows(Contador - 1).Item("Descuento"))
            TotalDescuento = TotalDescuento + Dato

            Dato = CDec(detDevolucion.Rows(Contador - 1).Item("cantidad"))
            CantItems = CantItems + Dato

            Dato = 0
        Next
        ' TxtMoneda9 gets exempt plus taxed, and TxtMoneda7 and TxtMoneda8 get each part on its
        ' own.
        TxtMoneda10.TextoSQL(TotalDescuento)
        TxtMoneda9.TextoSQL(Totaltx + Totaltg)
        TxtMoneda7.TextoSQL(Totaltx)
        TxtMoneda8.TextoSQL(Totaltg)

        '=====================================================================================================
        'TOTALES DE FECHA COMPROBANTES TEXTBOX
        '======================================================================================================
        TotalIva = Math.Round(TotalIva, Candecimales)
        ' ImpresionPrecio is fixed at 1 above, so either branch puts the rounded IVA into
        ' TxtMoneda11 and into TotalFactura.
        If ImpresionPrecio = 0 Then
            TxtMoneda11.Text = TotalIva
            TotalFactura = TotalIva
        Else
            TxtMoneda11.Text = TotalIva
            TotalFactura = TotalIva
        End If
        TxtMoneda11.TextoSQL(TotalFactura)

        Dim strIVA As String
        ' Converting to String uses the current culture. The next two replacements drop dots and
        ' turn the comma into a dot, so under a comma-decimal culture "1234,56" becomes "1234.56"
        ' in the Tag.
        strIVA = TotalIva
        strIVA = strIVA.Replace(".", "")
        strIVA = strIVA.Replace(",", ".")

        TxtMoneda11.Tag = strIVA


        Dim str As String
        If ImpresionPrecio = 1 Then
            ' Because ImpresionPrecio is 1, the IVA is taken out and then the discount is added
            ' back. For example, taxed 110, IVA 10 and discount 5 give a net taxed total of 105
            ' before rounding to Candecimales.
            TotalGravadaNeta = Totaltg - TotalIva
        Else
            TotalGravadaNeta = Totaltg
        End If

        TotalGravadaNeta = TotalGravadaNeta + TotalDescuento
        TotalGravadaNeta = Math.Round(TotalGravadaNeta, Candecimales)

        ' The net taxed total gets the same culture-to-dot conversion as the IVA and is kept in
        ' TxtMoneda8.Tag, while TxtMoneda8.Text keeps the gross taxed total.
        str = TotalGravadaNeta
        str = str.Replace(".", "")
        str = str.Replace(",", ".")
        TxtMoneda8.Tag = str


        ' The remission total is the sum of exempt and taxed amounts, the same figure as
        ' TxtMoneda9, with no discount taken off.
        TxtMoneda12.TextoSQL(Totaltx + Totaltg)
    End Sub

    ''' <summary>
    ''' Returns a suggested price by writing it to txtPrecio and reading it back. RetornarPrioridad
    ''' is left holding the priority code of the row that was used, or 0 when no row is used.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        Dim Contador, Busca As Integer
        Dim TablePrecio As DataSet = sentVentas.Producto_Precio(CodProducto, EmpCodigo, CodSucursal)

        detPrecio = TablePrecio.Tables("Table")
        RetornarPrioridad = 0
        ' With no price rows the loops below do nothing, so the function returns 0.
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If

        ' The passes go from strictest to loosest. Passes 1 and 3 need the list and the document
        ' currency in TextBox6.Tag, with or without the given priority. Pass 2 needs the list and
        ' the priority, passes 4 and 5 need the currency in TextBox15 or TextBox16, and pass 6
        ' needs the list alone. Pass 7 takes any row.
        For Busca = 1 To 7
            For Contador = 0 To detPrecio.Rows.Count - 1
                ' These two calls run with each row's currency before that row is tested, ahead of
                ' the conversion that reads TxtMoneda24 and TxtMoneda1.
                DecimalPrecio(detPrecio.Rows(Contador).Item("CODMONEDA"))
                CotizacionMonedaPrecio(detPrecio.Rows(Contador).Item("CODMONEDA"))
                RetornarPrioridad = 0
                Select Case Busca
                    Case 1
                        If detPrecio.Rows(Contador).Item("CODLISTA") = tipoLista And detPrecio.Rows(Contador).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(Contador).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(Contador).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(Contador).Item("CODPRIORIDAD")
                            ' Setting Busca to 7 and leaving the inner loop ends the outer loop
                            ' too, because Next raises Busca to 8. Later passes never overwrite a
                            ' found price.
                            Busca = 7
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(Contador).Item("CODLISTA") = tipoLista And detPrecio.Rows(Contador).Item("CODPRIORIDAD") = CodPrioridad Then
                            ' The price is converted by multiplying by TxtMoneda24 and dividing by
                            ' TxtMoneda1, then rounding to Candecimales. For example, price 10,
                            ' TxtMoneda24 at 7000 and TxtMoneda1 at 1 give 70000.
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Contador).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Contador).Item("CODPRIORIDAD")
                            Busca = 7
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(Contador).Item("CODLISTA") = tipoLista And detPrecio.Rows(Contador).Item("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(Contador).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(Contador).Item("CODPRIORIDAD")
                            Busca = 7
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(Contador).Item("CODLISTA") = tipoLista And detPrecio.Rows(Contador).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Contador).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Contador).Item("CODPRIORIDAD")
                            Busca = 7
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(Contador).Item("CODLISTA") = tipoLista And detPrecio.Rows(Contador).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Contador).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Contador).Item("CODPRIORIDAD")
                            Busca = 7
                            Exit For
                        End If
                    Case 6
                        If detPrecio.Rows(Contador).Item("CODLISTA") = tipoLista Then
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Contador).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Contador).Item("CODPRIORIDAD")
                            Busca = 7
                            Exit For
                        End If
                    ' The last pass has no exit. Every row is converted in turn, and the last
                    ' row's price and priority win.
                    Case Else
                        txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Contador).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                        RetornarPrioridad = detPrecio.Rows(Contador).Item("CODPRIORIDAD")
                End Select
            Next
        Next
        ' The result is read back from the text box, so it carries whatever formatting TextoSQL
        ' left there.
        Return CDec(txtPrecio.Text)
    End Function

    ''' <summary>
    ''' Each toolbar button only hands off to the form's matching routine. The record logic lives in
    ''' those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Does the same as pressing Enter in TxtMoneda4. It puts "linea" into txtFocus and gives it
    ''' focus.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Branch field. Enter moves to the voucher type, and '*' opens the branch lookup.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Characters missing from StringCadena become code 0 and are dropped below. Enter and '*'
        ' therefore only act if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", " NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means the lookup closed without a choice, so the field keeps its
            ' earlier number, code and description.
            If Campo_clave_tablas <> "0" Then
                ' Here Tag gets the numeric Val of the key, while the voucher, seller and client
                ' lookups store the key text as it is.
                TextBox11.Tag = Val(Campo_clave_tablas)
                TextBox11.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Voucher type field. Enter moves to TextBox4, and '*' looks up voucher types.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the date moves to the client field.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to the date field.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Client field. It is filtered by StringCadena like the branch field, and Enter moves to the
    ''' seller.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        ' The lookup only opens while the client field is editable. It lists only clients with
        ' ESTADOCLIENTE 0 or null.
        If KeyAscii = 42 And TextBox2.ReadOnly = False Then
            Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", " ISNULL(ESTADOCLIENTE,0) = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Seller field. Enter moves to the sale voucher type.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Sale voucher type field. Enter moves to the sale number, and its Tag feeds the sale lookup.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Val(Campo_clave_tablas)
                TextBox8.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Sale number field. Enter moves to TextBox12.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            ' The sale lookup builds its filter from TextBox2.Tag and TextBox8.Tag. A client and a
            ' sale voucher type have to be chosen first, and only sales with ESTADO 0 are listed.
            Buscar_Tabla("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Factura de Venta", _
                         "ESTADO = 0 AND CODCLIENTE = " & TextBox2.Tag _
                         & " AND CODCOMPROBANTE = " & TextBox8.Tag _
                         & " AND CODEMPRESA = " _
                         , "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product entry for a detail line. '*' searches active products and shows the original code
    ''' and entry date as extra columns.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "",
                         "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If

            e.Handled = True
        End If
        ' Enter on an empty product ends line entry. It clears the line and goes to Cancel when no
        ' lines exist, or to Save when there are lines.
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                LimpiarDetalle()
                If detDevolucion.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    cmdGrabar.Focus()
                End If
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from TxtMoneda3 to TxtMoneda4.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the last line field passes the line on by putting "linea" into txtFocus and
    ''' focusing it, the same as Volcar2.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
