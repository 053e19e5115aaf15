' Manages the item lines of an expedition form, using the shared DataTable detExpedicion and the
' row pointer Linea. MakeDataSet reads the entry boxes and works out the discount, net price and
' IVA. It then either overwrites the row that CargarLinea loaded (EstadoDetalle = 2) or appends a
' new one, and refreshes totals. agregarDetalle validates the entry, calls MakeDataSet, restyles
' and rebinds the grid, and clears the inputs. EliminarDetalle removes one line or all lines and
' renumbers Lin, and CodigoBarra splits a scanned code into product and quantity before reusing
' agregarDetalle. Imprimir resolves a valid printer name before sending the Crystal report to it.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds or updates one detail row from the entry boxes. Quantity comes from TxtMoneda3 and
    ''' gross price from TxtMoneda4, and every CDec here throws if its box holds non-numeric text.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim Precio As Decimal = CDec(TxtMoneda4.Text)
        Dim NuevoPrecio As Decimal
        Dim PorcDesc As Decimal
        Dim montodesc As Decimal
        Dim montodesc2 As Decimal
        Dim Iva As Decimal = CDec(TxtMoneda19.Text)
        Dim Gravada As Decimal = CDec(TxtMoneda20.Text)
        Dim PrecioVentaSIva As Decimal = CDec(TxtMoneda22.Text)
        Dim PrecioVentaCIva As Decimal = CDec(TxtMoneda23.Text)
        Dim PorcDescFijo As Decimal = CDec(TxtMoneda17.Text)
        Dim FactorIva As Decimal
        Dim exento As Decimal
        Dim gravado As Decimal
        Dim montoiva As Decimal
        Dim PorIva As Decimal

        ' Finds the discount code for this client (TextBox2.Tag) and product (TextBox9.Tag). The
        ' lookup's last column, CODPRODUCTO, is the one compared against the product tag. The code
        ' is then turned into a percentage from DESCUENTOPRODUCTO.
        Dim CodDesc As Decimal = funcion.Validar_Tabla("CODDESCUENTO", "DESCUENTOCLIENTEPRODUCTO", "CODCLIENTE = " & TextBox2.Tag & " AND CODPRODUCTO ", TextBox9.Tag, EmpCodigo)
        Dim PorcDesc3 As Decimal = funcion.TraeImporte("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", CodDesc, EmpCodigo)

        PorcDesc = PorcDesc3


        ' Chooses the divisor FactorIva and the rate PorIva. An exempt client gets 0 for both.
        ' With CALCIVA = 1, an exempt line (TxtMoneda6 = "0") uses TxtMoneda20/TxtMoneda19 and a
        ' taxed line uses TxtMoneda23/TxtMoneda22. Otherwise TxtMoneda20/TxtMoneda19 are always
        ' used.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    FactorIva = Gravada
                    PorIva = Iva
                Else
                    FactorIva = PrecioVentaCIva
                    PorIva = PrecioVentaSIva
                End If

            Else
                FactorIva = Gravada
                PorIva = Iva
            End If

        Else
            FactorIva = 0
            PorIva = 0

        End If

        ' CALCDESC = 1 applies the fixed percentage typed in TxtMoneda17 instead of the
        ' client/product discount from the table lookup.
        If CALCDESC = 1 Then
            montodesc = PorcDescFijo
        Else
            montodesc = PorcDesc
        End If
        ' Example: Precio 200 and montodesc 10 give montodesc2 = 20 and NuevoPrecio = 180. With
        ' Cantidad 3, descuento = 3*200*10/100 = 60, rounded to canDecimales.
        montodesc2 = (Precio * montodesc) / 100
        Dim descuento As Decimal = System.Math.Round((Cantidad * Precio * montodesc) / 100, canDecimales)
        NuevoPrecio = Precio - montodesc2

        ' A Gravada text of "0" marks the line exempt, so no IVA is computed. The exempt/taxed
        ' base uses the gross price, not the discounted one.
        If TxtMoneda6.Text = "0" Then
            exento = System.Math.Round(Cantidad * Precio, canDecimales)
            gravado = 0
            montoiva = 0
        Else
            exento = 0
            gravado = System.Math.Round(Cantidad * Precio, canDecimales)
            ' Exempt clients have FactorIva = 0, so skipping the division here avoids dividing by
            ' zero. Example: 180 / 1.1 = 163.6363…, and with PorIva 10 and Cantidad 3, montoiva is
            ' about 49.09. Rounding happens only after this step.
            If ClienteExento <> 1 Then
                NuevoPrecio = NuevoPrecio / FactorIva
            End If
            montoiva = (Cantidad * NuevoPrecio * PorIva) / 100
        End If

        NuevoPrecio = Math.Round(NuevoPrecio, canDecimales)

        ' Empty cost boxes become "0" so the CDec calls below do not throw.
        If TxtMoneda18.Text = "" Then
            TxtMoneda18.Text = "0"
        End If
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = "0"
        End If

        Dim ult As Decimal = CDec(TxtMoneda18.Text)
        Dim cos As Decimal = CDec(TxtMoneda31.Text)
        Dim canTmp, totCosTmp As Decimal
        ' When the product's currency code (TextBox10.Tag) differs from TextBox6.Tag, both costs
        ' are rescaled as value*TxtMoneda15/TxtMoneda1. Example: 100*1/4 = 25. The scaled text is
        ' what gets stored in the row below.
        If TextBox10.Tag <> TextBox6.Tag Then
            canTmp = CDec(TxtMoneda15.Text)
            totCosTmp = CDec(TxtMoneda1.Text)
            TxtMoneda18.TextoSQL(System.Math.Round((ult * canTmp) / totCosTmp, canDecimales))
            TxtMoneda31.TextoSQL(System.Math.Round((cos * canTmp) / totCosTmp, canDecimales))
        End If


        ' EstadoDetalle = 2 is set only by CargarLinea. Here the loaded row Linea-1 is overwritten
        ' in place, then both flags are reset so the next entry appends.
        If EstadoDetalle = 2 Then
            detExpedicion.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detExpedicion.Rows(Linea - 1).Item("CodigoBarra") = TextBox9.Text
            detExpedicion.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detExpedicion.Rows(Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detExpedicion.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detExpedicion.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detExpedicion.Rows(Linea - 1).Item("precioventaneto") = NuevoPrecio
            detExpedicion.Rows(Linea - 1).Item("precioventalista") = PrecioVentaLista
            detExpedicion.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detExpedicion.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detExpedicion.Rows(Linea - 1).Item("PorIva") = PorIva
            detExpedicion.Rows(Linea - 1).Item("PorDesc") = montodesc
            detExpedicion.Rows(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detExpedicion.Rows(Linea - 1).Item("Descuento") = descuento
            detExpedicion.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detExpedicion.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detExpedicion.Rows(Linea - 1).Item("Iva") = montoiva
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim nuevaLinea As DataRow
            Dim Lin As Integer
            ' Lin is one-based and equals the row count plus one. This relies on EliminarDetalle
            ' renumbering the rows contiguously after every deletion.
            Lin = detExpedicion.Rows.Count + 1
            nuevaLinea = detExpedicion.NewRow
            nuevaLinea.Item("Lin") = Lin
            detExpedicion.Rows.Add(nuevaLinea)
            detExpedicion.Rows(Lin - 1).Item("CodProducto") = TextBox9.Tag
            detExpedicion.Rows(Lin - 1).Item("CodigoBarra") = TextBox9.Text
            detExpedicion.Rows(Lin - 1).Item("Descripcion") = TextBox10.Text
            detExpedicion.Rows(Lin - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detExpedicion.Rows(Lin - 1).Item("Cantidad") = TxtMoneda3.Text
            detExpedicion.Rows(Lin - 1).Item("precioventabruto") = TxtMoneda4.Text
            detExpedicion.Rows(Lin - 1).Item("precioventaneto") = NuevoPrecio
            detExpedicion.Rows(Lin - 1).Item("precioventalista") = PrecioVentaLista
            detExpedicion.Rows(Lin - 1).Item("Costopromedio") = TxtMoneda31.Text
            detExpedicion.Rows(Lin - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detExpedicion.Rows(Lin - 1).Item("PorIva") = PorIva
            detExpedicion.Rows(Lin - 1).Item("PorDesc") = montodesc
            detExpedicion.Rows(Lin - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detExpedicion.Rows(Lin - 1).Item("Descuento") = descuento
            detExpedicion.Rows(Lin - 1).Item("Exenta") = TxtMoneda5.Text
            detExpedicion.Rows(Lin - 1).Item("Gravada") = TxtMoneda6.Text
            detExpedicion.Rows(Lin - 1).Item("Iva") = montoiva
        End If

        ' Totals are recomputed after every add or edit so they always match the table.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid style on every add. Clearing TableStyles first keeps only one style mapped
    ''' to "detExpedicion". The description column takes the form width minus 720, because the other
    ''' six columns total 600 pixels.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tabladetalle As New DataGridTableStyle
        tabladetalle.MappingName = "detExpedicion"
        tabladetalle.AlternatingBackColor = Color.LightGray
        tabladetalle.AllowSorting = False

        Dim colLin As New DataGridTextBoxColumn
        colLin.MappingName = "Lin"
        colLin.HeaderText = "N°"
        colLin.Width = 50
        tabladetalle.GridColumnStyles.Add(colLin)

        Dim colCodigo As New DataGridTextBoxColumn
        colCodigo.MappingName = "CodigoBarra"
        colCodigo.HeaderText = "Producto"
        colCodigo.Width = 150
        tabladetalle.GridColumnStyles.Add(colCodigo)

        Dim colDescripcion As New DataGridTextBoxColumn
        colDescripcion.MappingName = "Descripcion"
        colDescripcion.HeaderText = ""
        colDescripcion.Width = Width - 720
        tabladetalle.GridColumnStyles.Add(colDescripcion)

        Dim colCantidad As New DataGridTextBoxColumn
        colCantidad.MappingName = "Cantidad"
        colCantidad.HeaderText = "Cantidad"
        colCantidad.Width = 100
        colCantidad.Alignment = HorizontalAlignment.Right
        tabladetalle.GridColumnStyles.Add(colCantidad)

        Dim colPrecioVentaSinIva As New DataGridTextBoxColumn
        colPrecioVentaSinIva.MappingName = "Precioventabruto"
        colPrecioVentaSinIva.HeaderText = "Precio"
        colPrecioVentaSinIva.Width = 100
        colPrecioVentaSinIva.Alignment = HorizontalAlignment.Right
        tabladetalle.GridColumnStyles.Add(colPrecioVentaSinIva)

        Dim colexenta As New DataGridTextBoxColumn
        colexenta.MappingName = "Exenta"
        colexenta.HeaderText = "Exenta"
        colexenta.Width = 100
        colexenta.Alignment = HorizontalAlignment.Right
        tabladetalle.GridColumnStyles.Add(colexenta)

        Dim colgravada As New DataGridTextBoxColumn
        colgravada.MappingName = "Gravada"
        colgravada.HeaderText = "Gravada"
        colgravada.Width = 100
        colgravada.Alignment = HorizontalAlignment.Right
        tabladetalle.GridColumnStyles.Add(colgravada)

        tabladetalle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tabladetalle)

    End Sub

    ''' <summary>
    ''' Resets the entry boxes and returns focus to the product box for the next line.
    ''' </summary>
    Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' The price box is editable only when MODIFICAPRECIO is non-zero. Otherwise the price must
    ''' come from the product lookup.
    ''' </summary>
    Private Sub limpiarDetalle()

        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If


        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""

        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
    End Sub

    ''' <summary>
    ''' Expects Linea to be the one-based index of the selected row. It copies that row back into
    ''' the entry boxes and sets EstadoDetalle = 2, so the next MakeDataSet overwrites this row
    ''' instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detExpedicion.Rows(Linea - 1).Item("CodProducto")
        TextBox9.Text = detExpedicion.Rows(Linea - 1).Item("CodigoBarra")
        TextBox10.Text = detExpedicion.Rows(Linea - 1).Item("Descripcion")
        Dim cantidad As Decimal = CDec(detExpedicion.Rows(Linea - 1).Item("Cantidad"))
        Dim precio As Decimal = CDec(detExpedicion.Rows(Linea - 1).Item("Precioventabruto"))
        Dim exenta As Decimal = CDec(detExpedicion.Rows(Linea - 1).Item("Exenta"))
        Dim gravada As Decimal = CDec(detExpedicion.Rows(Linea - 1).Item("Gravada"))

        TxtMoneda3.TextoSQL(cantidad)
        TxtMoneda4.TextoSQL(precio)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates in order: product present, quantity above zero, then price not zero. Here a
    ''' negative price passes, while CodigoBarra rejects it. Each failure sets txtFocus to
    ''' "nolimpia", moves focus to the faulty box and stops before anything is written.
    ''' </summary>
    Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Precio", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        Dim detFoco As DataGridCell
        Dim UltFilaGrilla As Integer

        ' The row is written first, then the grid is restyled and rebound, and only then are the
        ' inputs cleared. Clearing earlier would lose the values MakeDataSet reads.
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detExpedicion
        limpiarDetalle()

        ' Once a line exists, TextBox6 and TxtMoneda1 are locked. These inputs feed the cost
        ' rescaling in MakeDataSet, so they stay the same across all lines. The last row gets the
        ' grid cursor.
        If detExpedicion.Rows.Count > 0 Then
            UltFilaGrilla = detExpedicion.Rows.Count - 1
            detFoco = New DataGridCell(UltFilaGrilla, 0)
            dgDetalle.CurrentCell = detFoco
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Linea ≠ 0 means a row is selected, and only that row is offered for deletion. Linea = 0
    ''' offers to clear the whole table instead.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim linEliminar As Integer
        Dim detFoco As DataGridCell


        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                ' The index is saved and Linea cleared before deleting, so a failed delete does
                ' not leave a stale selection behind.
                linEliminar = Linea - 1
                Linea = 0
                Try
                    detExpedicion.Rows(linEliminar).Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                ' Renumbers Lin as 1..n so the numbering matches row positions, which MakeDataSet
                ' relies on for the next Lin.
                For linEliminar = 0 To detExpedicion.Rows.Count - 1
                    detExpedicion.Rows(linEliminar).Item("Lin") = linEliminar + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                ' TextBox6 can be changed again only when no lines remain.
                If detExpedicion.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                End If
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            agregarNuevoDetalle()
        Else
            ' Clearing everything unbinds the grid and returns focus to the client box, leaving
            ' before the rebind step below.
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                detExpedicion.Rows.Clear()
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                TextBox2.Focus()
                Exit Sub
            End If
        End If
        ' Rebinds and places the cursor on the last row, or unbinds when the table is now empty.
        If detExpedicion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detExpedicion
            Dim UltFilaGrilla As Integer
            UltFilaGrilla = detExpedicion.Rows.Count - 1
            detFoco = New DataGridCell(UltFilaGrilla, 0)
            dgDetalle.CurrentCell = detFoco
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Asks before printing, then loops until nomImpresora holds a valid printer or the user
    ''' cancels.
    ''' </summary>
    Private Sub Imprimir()
        If MsgBox("¿Desea Imprimir el Comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Expedicion") = MsgBoxResult.Yes Then

            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' The printer name comes from DETPC, keyed by branch (TextBox17.Tag), voucher
                    ' type (TextBox3.Tag) and this machine's IP. A name that PrinterSettings
                    ' reports as invalid is cleared, so the loop asks again.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim prtDoc As New System.Drawing.Printing.PrintDocument
                    prtDoc.PrinterSettings.PrinterName = nomImpresora
                    If prtDoc.PrinterSettings.IsValid = False Then
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    prtDoc.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)

                reporte.PrintOptions.PrinterName = nomImpresora
                Dim margenes As CrystalDecisions.Shared.PageMargins
                ' Custom margins l, t, r, b are applied only when predeterminado is 0. Otherwise
                ' the report keeps its own margins.
                If predeterminado = 0 Then
                    margenes = New CrystalDecisions.Shared.PageMargins(l, t, r, b)
                    reporte.PrintOptions.ApplyPageMargins(margenes)
                End If
                ' Prints one copy, not collated, with start and end page both 0.
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Splits a scanned code: characters 2–6 hold the product code, characters 7–8 the whole part
    ''' of the quantity, and characters 9–11 the decimals. Text shorter than 12 characters makes
    ''' Substring throw.
    ''' </summary>
    Private Sub CodigoBarra()
        'Consigo el codigo de barra sin el 2 inicial
        Dim cod As String = TextBox9.Text
        Dim cant As Decimal
        Dim temporalcodigo As String
        Dim sinCeros As String
        Dim temporalprecio As String
        Dim temporalcantidad As String

        temporalcodigo = cod.Substring(2, 5)

        ' Leading zeros are trimmed because the product lookup compares CODIGOBARRA numerically.
        ' For example "00123" becomes "123".
        sinCeros = temporalcodigo.TrimStart("0"c)
        temporalcantidad = cod.Substring(7, 2)
        temporalprecio = cod.Substring(9, 3)
        ' Example: "01" and "525" become "01,5250", which CDec reads as 1.525 under a culture that
        ' uses a comma for decimals.
        temporalprecio = temporalprecio & "0"
        cant = CDec(temporalcantidad & "," & temporalprecio)

        'Cargo el codigo de barra en el cuadro de texto

        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "ISNUMERIC(CODIGOBARRA) = 1 AND CAST(CODIGOBARRA AS NUMERIC)", sinCeros, EmpCodigo)
        ' Runs the product box's Validated logic directly. The code treats an empty TextBox9
        ' afterwards as a failed lookup and clears the entry.
        TextBox9_Validated(Nothing, Nothing)

        If TextBox9.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        Else
            ' The parsed quantity goes through the quantity box's own validation. An empty box
            ' afterwards aborts the line.
            TxtMoneda3.TextoSQL(cant)
            TxtMoneda3_Validated(Nothing, Nothing)

            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            Else

                ' With a fixed price (MODIFICAPRECIO = 0), a missing or non-positive price only
                ' shows a message. When price editing is allowed, focus moves to the price box so
                ' it can be typed before adding.
                If MODIFICAPRECIO = 0 Then
                    'Estoy validando la cantidad y precio, ahora debo llamar a la funcion de agregar detalle para que me 
                    'los pase a la grilla

                    If IsNumeric(TxtMoneda4.Text) = False Then
                        Mensaje("Producto no tiene precio", WinPopup1)
                        TextBox9.Focus()
                    Else
                        If CDec(TxtMoneda4.Text) <= 0 Then
                            Mensaje("Producto no tiene precio", WinPopup1)
                            TextBox9.Focus()
                        Else
                            agregarDetalle()
                            TextBox9.Focus()
                        End If

                    End If

                Else

                    'Estoy validando la cantidad y precio, ahora debo llamar a la funcion de agregar detalle para que me 
                    'los pase a la grilla
                    If IsNumeric(TxtMoneda4.Text) = False Then
                        TxtMoneda4.Focus()
                    Else
                        If CDec(TxtMoneda4.Text) <= 0 Then
                            TxtMoneda4.Focus()
                        Else
                            agregarDetalle()
                            TextBox9.Focus()
                        End If
                    End If
                End If

            End If
        End If
    End Sub

End Class
End Namespace
