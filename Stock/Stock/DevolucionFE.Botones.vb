' Backs a sale-return form. It loads a stored return into the header controls, totals the return's
' detail lines into the amount fields, suggests a product price from the price lists in ordered
' rounds, and wires buttons and keys to the form's actions and lookups. AsignarDataBindsBuscar
' fills the header from dtDescripcion and calls CargarDetalle last. MakeTotales reads only the
' rows already in detDevolucion. SugerirPrecio depends on form state set elsewhere: TextBox6.Tag
' holds the document currency, tipoLista the price list, TxtMoneda1 the rate that divides
' converted prices, and TextBox15.Tag and TextBox16.Tag the alternative currencies.
Imports Stock.Funcion
Imports Stock.Fecha
Imports Stock.Reportes
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports System.Data.SqlClient
Imports Stock.BD
Imports Stock.WinPopup
Namespace Stock
Partial Public Class DevolucionFE
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' MakeTotales resets and refills these two on each run. A line's discount goes to descuentogra
    ''' when its Iva is above zero and to descuentoexe otherwise.
    ''' </summary>
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    ''' <summary>
    ''' Matched against CODLISTA in rounds 1 to 6 of SugerirPrecio, so a price row from another list
    ''' can be chosen only in round 7.
    ''' </summary>
    Dim tipoLista As Long
    ''' <summary>
    ''' SugerirPrecio sets this to the CODPRIORIDAD of the price row it used, or leaves it at 0 when
    ''' no row set the price.
    ''' </summary>
    Dim RetornarPrioridad As Integer

#Region "Busquedas"
    ''' <summary>
    ''' Loads the return whose number is in TextBox1. The parameter is not read; the number comes
    ''' from the text box.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' The table is cleared and replaced before the empty check, so an empty TextBox1 still
        ' runs the query, with Val("") = 0, and then leaves the form with no bindings.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        If TextBox1.Text.Trim.Length = 0 Then Exit Sub

        ' For each lookup field, Text shows the visible number and Tag keeps the internal key that
        ' the KeyPress lookups also write. Bound to a DataTable, each control takes its value from
        ' the table's current row, which is the first row.
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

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

        txtSucursalCob.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSALCOB"))
        txtSucursalCob.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALCOB"))
        lblSucursalCob.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALCOB"))

        ' TextBox5 is read right after binding, so it holds the loaded ESTADO. Blank or "0" clears
        ' the banner. Any other value shows the annulled banner in red bold.
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        If TextBox5.Text = "" Or TextBox5.Text = "0" Then
            Label7.Text = ""
        Else
            Label7.Text = "DEVOLUCION DE VENTA ANULADA"
            Label7.ForeColor = Color.Red
            Label7.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        End If

        txtTimbrado.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

        ' Runs only after every binding has already pushed the row's values into the controls.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount field is passed its own current text through TextoSQL. This includes
        ' TxtMoneda9 and TxtMoneda17, which received no binding in this method.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        ' Runs last, once the header controls hold the loaded values.
        CargarDetalle(0)

    End Sub
    ''' <summary>
    ''' Rebuilds the footer totals from detDevolucion. Example with two lines: (Exenta 200, Gravada
    ''' 0, Iva 0, Descuento 10) and (Exenta 0, Gravada 1100, Iva 100, Descuento 50). That gives
    ''' TotalExenta 200, TotalGravada 1100, TotalIva 100, descuentogra 50 and descuentoexe 10.
    ''' TxtMoneda10 shows 60, and TxtMoneda9 and TxtMoneda12 both show 1300. Each listed column must
    ''' be present and non-null in every row, or the Decimal assignment fails.
    ''' </summary>
    Private Sub MakeTotales()
        Dim IncluirIva As Integer = 1
        Dim Exenta, Gravada, TotalExenta, TotalGravada, TotalIva, SubTotalBruto, SubTotalNeto, SubDescuento, SubTotal, Iva, Cantidad, TotalCantidad As Decimal
        Dim Renglon As Integer
        Dim StrNumero, StrNum As String

        descuentogra = 0
        descuentoexe = 0
        For Renglon = 1 To detDevolucion.Rows.Count
            Exenta = detDevolucion.Rows(Renglon - 1)("Exenta")
            TotalExenta = TotalExenta + Exenta

            Gravada = detDevolucion.Rows(Renglon - 1)("Gravada")
            TotalGravada = TotalGravada + Gravada
            Iva = detDevolucion.Rows(Renglon - 1)("Iva")
            TotalIva = TotalIva + Iva

            ' The split depends on the line's Iva, not on its Gravada. A taxed line with zero tax
            ' is therefore counted as exempt.
            If detDevolucion.Rows(Renglon - 1)("Iva") > 0 Then
                descuentogra = descuentogra + detDevolucion.Rows(Renglon - 1)("Descuento")
            Else
                descuentoexe = descuentoexe + detDevolucion.Rows(Renglon - 1)("Descuento")
            End If

            SubDescuento = detDevolucion.Rows(Renglon - 1)("Descuento")
            ' Despite its name, this accumulates only the line discounts, and that sum is what
            ' TxtMoneda10 shows.
            SubTotalBruto = SubTotalBruto + SubDescuento

            Cantidad = detDevolucion.Rows(Renglon - 1)("cantidad")
            TotalCantidad = TotalCantidad + Cantidad

            SubTotal = 0
        Next

        TxtMoneda10.TextoSQL(SubTotalBruto)
        TxtMoneda9.TextoSQL(TotalExenta + TotalGravada)
        TxtMoneda7.TextoSQL(TotalExenta)
        TxtMoneda8.TextoSQL(TotalGravada)
        ' Tax is rounded to Candecimales before it is shown or stored. Exenta and Gravada are not
        ' rounded.
        TotalIva = Math.Round(TotalIva, Candecimales)
        If IncluirIva = 0 Then
            TxtMoneda11.Text = TotalIva
            Iva = TotalIva
        Else
            TxtMoneda11.Text = TotalIva
            Iva = TotalIva
        End If
        TxtMoneda11.TextoSQL(Iva)
        ' Converts the Decimal to text with the current culture, removes dots, then turns commas
        ' into dots. This gives a dot-decimal Tag when the culture writes 1234.5 as 1.234,5, which
        ' becomes "1234.5".
        StrNumero = TotalIva
        StrNumero = StrNumero.Replace(".", "")
        StrNumero = StrNumero.Replace(",", ".")
        TxtMoneda11.Tag = StrNumero


        ' IncluirIva is fixed at 1, so the taxed amount is treated as tax-included and the tax is
        ' taken out. Example: Gravada 1100, Iva 100 and taxed discounts 50 give a net of 1050.
        If IncluirIva = 1 Then
            SubTotalNeto = TotalGravada - TotalIva
        Else
            SubTotalNeto = TotalGravada
        End If
        SubTotalNeto = SubTotalNeto + descuentogra

        SubTotalNeto = Math.Round(SubTotalNeto, Candecimales)
        StrNum = SubTotalNeto
        StrNum = StrNum.Replace(".", "")
        StrNum = StrNum.Replace(",", ".")
        TxtMoneda8.Tag = StrNum
        ' The total excludes discounts and adds no tax on top, because Gravada is already
        ' tax-included. It matches the value written to TxtMoneda9.
        TxtMoneda12.TextoSQL(TotalExenta + TotalGravada)

    End Sub
    ''' <summary>
    ''' Picks a sale price for the product from its price rows and writes it to txtPrecio. Rounds 1
    ''' to 6 test progressively looser matches, and the first matching row in row order wins. Round
    ''' 7 accepts every row in turn, so there the last row wins. Converted prices are PRECIOVENTA *
    ''' TxtMoneda24 / TxtMoneda1, rounded to Candecimales. For example, 10 * 7000 / 1 = 70000. While
    ''' TxtMoneda1 is empty, rows that need converting are passed over. If TxtMoneda1 is 0, the
    ''' Decimal division throws.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        Dim Indice As Integer
        Dim prioridad As Integer
        Dim ds As DataSet
        ' Loads every price row of the product for the current company and the given branch. Rows
        ' from every list and currency come back, and the rounds below do the filtering.
        ds = sentVentas.Producto_Precio(CodProducto, Principal.EmpCodigo, CodSucursal)
        detPrecio = ds.Tables("Table")
        RetornarPrioridad = 0
        ' With no rows, the price is set to 0, each round loops over nothing, and 0 is returned.
        If detPrecio.Rows.Count = 0 Then txtPrecio.TextoSQL(0)
        prioridad = 1
        ' When a round finds a match, it sets prioridad to 7 and exits the For. The increment
        ' below then makes it 8, so the While ends with no further rounds.
        While prioridad < 8
            For Indice = 0 To detPrecio.Rows.Count - 1
                ' These two run for every row visited, with that row's currency, whether or not
                ' the row matches.
                DecimalPrecio(detPrecio.Rows(Indice)("CODMONEDA"))
                CotizacionMonedaPrecio(detPrecio.Rows(Indice)("CODMONEDA"))
                ' Reset on every row, so after a round that found nothing it is back to 0.
                RetornarPrioridad = 0
                Select Case prioridad
                    Case 1
                        ' Round 1 needs the list, the document currency and the requested
                        ' priority. The price is copied unconverted because it is already in the
                        ' document currency.
                        If CBool((detPrecio.Rows(Indice)("CODLISTA") = tipoLista) And _
                                 (detPrecio.Rows(Indice)("CODMONEDA") = TextBox6.Tag) And _
                                 (detPrecio.Rows(Indice)("CODPRIORIDAD") = CodPrioridad)) Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(Indice)("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(Indice)("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 2
                        ' Round 2 keeps the list and priority but allows any currency. It
                        ' therefore converts, and it needs a non-empty TxtMoneda1.
                        If CBool(detPrecio.Rows(Indice)("CODLISTA") = tipoLista And _
                                    detPrecio.Rows(Indice)("CODPRIORIDAD") = CodPrioridad And TxtMoneda1.Text.Trim.Length > 0) Then
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Indice)("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Indice)("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 3
                        ' Round 3 drops the priority test and keeps the list and the document
                        ' currency, so no conversion is done.
                        If CBool(detPrecio.Rows(Indice)("CODLISTA") = tipoLista And detPrecio.Rows(Indice)("CODMONEDA") = TextBox6.Tag) Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(Indice)("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(Indice)("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 4
                        ' Round 4 takes the list with the currency held in TextBox15.Tag and
                        ' converts it.
                        If CBool(detPrecio.Rows(Indice)("CODLISTA") = tipoLista And detPrecio.Rows(Indice)("CODMONEDA") = TextBox15.Tag And TxtMoneda1.Text.Trim.Length > 0) Then
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Indice)("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Indice)("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 5
                        ' Round 5 is the same as round 4 with TextBox16.Tag's currency.
                        If CBool(detPrecio.Rows(Indice)("CODLISTA") = tipoLista And detPrecio.Rows(Indice)("CODMONEDA") = TextBox16.Tag And TxtMoneda1.Text.Trim.Length > 0) Then
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Indice)("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Indice)("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 6
                        ' Round 6 accepts any currency and priority within the list.
                        If detPrecio.Rows(Indice)("CODLISTA") = tipoLista And TxtMoneda1.Text.Trim.Length > 0 Then
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Indice)("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Indice)("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    ' Round 7 takes any row (given a rate). With no Exit For, every row overwrites the price.
                    Case Else
                        If TxtMoneda1.Text.Trim.Length > 0 Then
                            txtPrecio.TextoSQL(Math.Round(((CDec(detPrecio.Rows(Indice)("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text)), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(Indice)("CODPRIORIDAD")
                        End If
                End Select
            Next Indice
            prioridad = prioridad + 1
        End While
        ' The text is converted implicitly to Decimal. If rows exist but none matched in any
        ' round, txtPrecio is never written, so its previous content is returned.
        Return txtPrecio.Text
    End Function
#End Region
#Region "Botones"
    ''' <summary>
    ''' Each toolbar button only forwards to the form-level action of the same name.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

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
#End Region
#Region "Grilla"
    ''' <summary>
    ''' The only effects are writing the marker "linea" into txtFocus and moving focus there.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
#End Region
#Region "Validaciones"
    ''' <summary>
    ''' The KeyPress handlers share one pattern. Enter (13) moves focus to the next field, '*' (42)
    ''' opens a lookup, and a key set to 0 is swallowed through e.Handled.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' The filter runs before the Enter and '*' checks. Enter and the lookup therefore work
        ' here only if Principal.StringCadena contains those characters, and any other character
        ' outside it is discarded.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        ' The chosen row's key goes to Tag as a number, its visible number to Text and its
        ' description to Label30. A key of "0" means nothing was chosen and leaves the fields
        ' unchanged.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", _
           "CODSUCURSAL", " NUMSUCURSAL", _
           "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox11.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No character filter is applied, so every key except Enter and '*' reaches the box as typed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            txtSucursalCob.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", _
               "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
               "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                ' Stores the key as the string the lookup returns, unlike TextBox8, which stores
                ' Val of the same kind of key.
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only Enter has a role here, moving focus to the client field.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Only characters in Principal.NumCadena are kept. As above, Enter moves on only if that set
    ''' contains it.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.NumCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        ' The client lookup is offered only while the box is editable, and it shows RUC and Cédula
        ' as extra columns. The filter applies in both states.
        If KeyAscii = 42 And TextBox2.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)", _
                "CODCLIENTE", "NUMCLIENTE", _
                "Buscar Clientes", "", "", "", _
                "RUC", "Ruc", _
                "NUMCEDULA", "Cédula", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter goes to the sale number, skipping the sale voucher field TextBox8.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", _
            "CODVENDEDOR", "NUMVENDEDOR", _
            "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox13.Tag = MdBuscador.Campo_clave_tablas
                TextBox13.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter also goes to TextBox7, so TextBox8 is reached only by clicking or tabbing.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", _
               "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
               "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
#Region "Dataset"
    ''' <summary>
    ''' Picks the sale being returned. Enter continues to txtTimbrado.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            txtTimbrado.Focus()
        End If
        If KeyAscii = 42 Then
            ' The list shows each sale's date as dd/mm/yyyy (style 103). Only sales with ESTADO 0
            ' for the client in TextBox2.Tag are offered, or client 0 when none is chosen. The
            ' voucher condition sits inside a SQL comment, so TextBox8.Tag does not narrow the
            ' list.
            MdBuscador.Buscar_Tabla("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", _
                "CODVENTA", "NUMVENTA", _
                "Buscar Factura de Venta", "ESTADO = 0 AND CODCLIENTE = " & Val(CStr(TextBox2.Tag)) & " /*AND CODCOMPROBANTE = " & Val(CStr(TextBox8.Tag)) & "*/ AND CODEMPRESA = ", _
                "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox7.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Designer"
    ''' <summary>
    ''' These two Tags supply the currencies tested in rounds 4 and 5 of SugerirPrecio. TxtMoneda24
    ''' supplies the multiplier in every converted price.
    ''' </summary>
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
#End Region
End Class
End Namespace
