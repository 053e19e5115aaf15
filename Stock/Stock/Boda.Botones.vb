' Loads a saved wedding record into the form, keeps its money totals, suggests prices and routes
' toolbar, grid and key events. AsignarDataBindsBuscar binds the form's controls to one record
' fetched through sentPresupuesto, then clears the bindings so the controls keep plain values, and
' finally calls CargarDetalle for the lines. MakeTotales sums the line table detBoda into the
' money boxes, and SugerirPrecio writes its chosen price into txtPrecio. Code fields keep their
' database key in Tag and their visible number in Text, and the key handlers fill both from a '*'
' lookup.
Namespace Stock
Partial Public Class Boda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The record is chosen by Val of TextBox1's trimmed text. Each control is bound, read back,
    ''' then unbound at the end, so a control's binding stays live only within this method.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        'Databind from datatable to controls
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' The old table's rows are emptied after the previous bindings are removed, so no control
        ' is still showing them; then the variable takes the table returned for the new record.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentPresupuesto.DsRecorrerDescripcionBoda(Val(TextBox1.Text.Trim))
        '                      Propiedad         Tabla         Campo                                                    
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTENOVIA"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTENOVIA"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLINOVIA"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRECCIONNOVIA"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTENOVIO"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTENOVIO"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLINOVIO"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRECCIONNOVIO"))

        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TELEFONONOVIA"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TELEFONONOVIO"))
        ' Adding a binding pushes the current row's value into the control at once, so these reads
        ' already hold the stored phone numbers.
        Dim totaltelnovia As String = TextBox7.Text
        Dim totaltelnovio As String = TextBox5.Text
        ' Only when both phones are empty are the two boxes rebound to the mobile columns; if
        ' either phone has a value, both keep their phone columns.
        If totaltelnovia = "" And totaltelnovio = "" Then
            TextBox7.DataBindings.Clear()
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CELULARNOVIA"))
            TextBox5.DataBindings.Clear()
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CELULARNOVIO"))

        End If

        ' The condition is built by joining the Tag codes bound just above, so these lines must
        ' run after the branch and document-type Tags are bound.
        nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)


        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMBODA"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAPROCESO"))
        Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHABODA"))


        CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADO"))


        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOBODA"))
        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' Val of the bound MODALIDADPAGO picks the option: 0 or an empty value checks
        ' RadioButton1, and any other value, such as 1, checks RadioButton2.
        If Val(RadioButton1.Tag) = 0 Then RadioButton1.Checked = True Else RadioButton2.Checked = True

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()

        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))

        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))


        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))


        ' Bindings are dropped once the values are in place, so later edits or totals don't write
        ' back into dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each money box is given its own current text again through TextoSQL; TxtMoneda9 and
        ' TxtMoneda12 were not bound above, so they are given whatever text they already held.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)


        ' The detail lines are loaded only after the header fields, including the currency, have
        ' been filled.
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Sums every detBoda row and writes the totals into the money boxes. Example with two rows
    ''' (Exenta 0, Gravada 110, Iva 10, Descuento 5) and (Exenta 50, Gravada 0, Iva 0, Descuento 0):
    ''' exempt 50, taxed 110, VAT 10, discount 5 (all in descuentogra), subtotal 160, net taxed 100,
    ''' total 155.
    ''' </summary>
    Sub MakeTotales()
        ' caclipor is fixed at 1, so the net taxed amount is always calculated with VAT taken out.
        Dim caclipor As Integer = 1
        descuentogra = 0
        descuentoexe = 0
        Dim fila As Integer
        Dim Filas As Integer = detBoda.Rows.Count
        Dim totalexe, totalgra, totaliva, totalmerc, total As Decimal

        Dim tot1 As Decimal

        ' Rows are indexed with fila - 1. An empty table skips the loop and every total stays 0.
        For fila = 1 To Filas

            Dim impor As Decimal = 0

            ' Every row must hold a number in Exenta, Gravada, Iva, Descuento and cantidad, since
            ' each value is assigned straight to a Decimal.
            impor = detBoda.Rows(fila - 1).Item("Exenta")
            totalexe = totalexe + impor

            impor = detBoda.Rows(fila - 1).Item("Gravada")
            totalgra = totalgra + impor

            impor = detBoda.Rows(fila - 1).Item("Iva")
            totaliva = totaliva + impor

            ' A line's discount counts as taxed when its VAT is positive and as exempt otherwise,
            ' so descuentogra plus descuentoexe always equals total.
            If detBoda.Rows(fila - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + detBoda.Rows(fila - 1).Item("Descuento")
            Else
                descuentoexe = descuentoexe + detBoda.Rows(fila - 1).Item("Descuento")
            End If
            impor = detBoda.Rows(fila - 1).Item("Descuento")
            total = total + impor
            impor = detBoda.Rows(fila - 1).Item("cantidad")
            totalmerc = totalmerc + impor
            impor = 0
        Next

        TxtMoneda10.TextoSQL(total)


        TxtMoneda9.TextoSQL(totalexe + totalgra)

        TxtMoneda7.TextoSQL(totalexe)

        TxtMoneda8.TextoSQL(totalgra)

        ' VAT is rounded to canDecimales places before it is shown and before neto is derived from
        ' it.
        totaliva = Math.Round(totaliva, canDecimales)

        If caclipor = 0 Then

            TxtMoneda11.Text = CStr(totaliva)
            tot1 = totaliva
        Else

            TxtMoneda11.Text = CStr(totaliva)
            tot1 = totaliva

        End If

        TxtMoneda11.TextoSQL(tot1)
        Dim tota As String
        ' The culture-formatted number is made dot-decimal for the Tag: for example "10,5" becomes
        ' "10.5", with any dot removed first.
        tota = CStr(totaliva)
        tota = tota.Replace(".", "")
        tota = tota.Replace(",", ".")
        TxtMoneda11.Tag = tota


        Dim neto As Decimal

        If caclipor = 1 Then
            ' Gravada amounts include VAT, so the net taxed base is gravada minus VAT: 110 - 10 =
            ' 100.
            neto = totalgra - totaliva
        Else
            neto = totalgra
        End If


        neto = Math.Round(neto, canDecimales)

        Dim tots As String
        tots = CStr(neto)
        tots = tots.Replace(".", "")
        tots = tots.Replace(",", ".")
        TxtMoneda8.Tag = tots


        ' The final total is exempt plus taxed minus all discounts, for example 50 + 110 - 5 =
        ' 155.
        TxtMoneda12.TextoSQL(totalexe + totalgra - total)

    End Sub

    ''' <summary>
    ''' Picks a sale price for the product by trying seven match levels in order, each scanning all
    ''' price rows. The first matching row sets txtPrecio and RetornarPrioridad, and its
    ''' CODPRIORIDAD is kept. The return value is txtPrecio's text converted to Decimal.
    ''' </summary>
    Function SugerirPrecio(CodProducto As Long, CodSucursal As Long, CodPrioridad As Long) As Decimal
        Dim linea As Integer
        detPrecio = sentPresupuesto.ProductoPrecio(CodProducto, EmpCodigo, CodSucursal)
        RetornarPrioridad = 0
        ' With no price rows the box is set to 0, and both loops then do nothing because the inner
        ' range runs from 0 to -1.
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)

        End If
        Dim prioridad As Integer
        ' Levels 1 and 3 take PRECIOVENTA unchanged because the row already matches the document
        ' currency in TextBox6.Tag. The other levels convert it, for example 10 × TxtMoneda24 7000
        ' / TxtMoneda1 1 = 70000, rounded to canDecimales. TxtMoneda1 must not be zero, or the
        ' Decimal division throws.
        For prioridad = 1 To 7
            For linea = 0 To detPrecio.Rows.Count - 1
                DecimalPrecio(CLng(detPrecio.Rows(linea).Item("CODMONEDA")))
                CotizacionMonedaPrecio(detPrecio.Rows(linea).Item("CODMONEDA"))
                RetornarPrioridad = 0
                Select Case prioridad
                    Case 1
                        If detPrecio.Rows(linea).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And
                    detPrecio.Rows(linea).Item("CODMONEDA") = TextBox6.Tag And
                    detPrecio.Rows(linea).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(linea).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(linea).Item("CODPRIORIDAD")
                            ' Setting the loop variable to 7 makes Next raise it to 8, so after
                            ' Exit For leaves the row loop the level loop ends too.
                            prioridad = 7
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(linea).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And
                    detPrecio.Rows(linea).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(linea).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(linea).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(linea).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And
                    detPrecio.Rows(linea).Item("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(linea).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(linea).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(linea).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And
                    detPrecio.Rows(linea).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(linea).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(linea).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(linea).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And
                    detPrecio.Rows(linea).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(linea).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(linea).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 6
                        If detPrecio.Rows(linea).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                            txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(linea).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(linea).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    ' Reached only at level 7, which has no filter and no Exit, so every row is
                    ' written in turn and the last row's converted price and priority remain.
                    Case Else
                        txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(linea).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                        RetornarPrioridad = detPrecio.Rows(linea).Item("CODPRIORIDAD")
                End Select
            Next
        Next
        Return txtPrecio.Text
    End Function
    ''' <summary>
    ''' Any error from the printer query is swallowed, so impresoraactual stays empty and the button
    ''' reads just "Imprimir con ".
    ''' </summary>
    Sub imprimir_1(ByVal codigopresupuesto As String, ByVal comprobante As String)
        Dim impresoraactual As String = ""
        Try

            impresoraactual = funcion.ExecuteScalar("SELECT IMPRESORA FROM DETPC WHERE CODCOMPROBANTE = " & TextBox3.Tag)
        Catch ex As Exception

        End Try
        panelimpresora12(impresoraactual, codigopresupuesto, comprobante)
    End Sub
    ''' <summary>
    ''' Centers the printer panel with integer division: for an 800×600 form and a 300×200 panel the
    ''' location is (250, 200). The panel is then brought to the front and the direct-print button
    ''' takes focus.
    ''' </summary>
    Sub panelimpresora12(ByVal impresoraactual As String, ByVal codigopresupuestoa As String, ByVal comprobante As String)
        codigopresupuesto.Text = codigopresupuestoa
        lblcomprobante.Text = comprobante
        Dim formwidth As Integer = MyBase.Width
        Dim formheight As Integer = MyBase.Height

        Dim panelwidth As Integer = Me.paneleleccionimpresora.Width
        Dim panelheight As Integer = Me.paneleleccionimpresora.Height

        Dim panelposx As Integer = (formwidth - panelwidth) \ 2
        Dim panelposy As Integer = (formheight - panelheight) \ 2
        Me.paneleleccionimpresora.Location = New Point(panelposx, panelposy)
        Dim textoboton1 As String = "Imprimir con " & impresoraactual
        Dim textoboton2 As String = "Cambiar de impresora"

        Me.btnimprimirdirecto.Text = textoboton1
        Me.btncambiar.Text = textoboton2

        Me.paneleleccionimpresora.Visible = True
        Me.paneleleccionimpresora.BringToFront()
        Me.btnimprimirdirecto.Focus()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(sender As System.Object, e As System.EventArgs) Handles cmdImprimir.Click
        imprimir_1(codigopresupuesto.Text, lblcomprobante.Text)
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Sends focus to txtFocus after setting its text to "linea".
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' cmdGrabar being enabled marks edit mode. Scrolling then returns focus to TextBox9 in edit
    ''' mode, and to cmdNuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When this handler is attached, every key is marked handled, so typing cannot change the box.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Outside edit mode a click only moves focus. Inside it, the clicked row's first column
    ''' becomes Linea and that line is loaded. A click off the rows makes the Item lookup fail,
    ''' which is caught and ignored, and Finally always returns focus to TextBox9.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(myHitTestInfo.Row, 0)
            dgDetalle.Select(myHitTestInfo.Row)
            CargarLinea()
        Catch
        Finally
            TextBox9.Focus()
        End Try
    End Sub


    ''' <summary>
    ''' Volcar1 and Volcar2 swap visibility on hover, so only one of the pair shows at a time;
    ''' Borrar1 and Borrar2 below do the same.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters outside this list become 0 and are marked handled at the end. Backspace,
        ' Enter, space and '*' are in the list, so they still reach the checks below.
        Dim TF As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Return) & " *"
        If InStr(TF, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = Keys.Return Then

            TextBox3.Focus()
        End If
        'buscar tabla
        If KeyAscii = Asc("*") Then
            ' A lookup key of "0" means nothing was chosen, and the field is then left unchanged.
            ' Otherwise the key goes to Tag, the number to Text and the description to the label.
            ' The '*' itself is always swallowed.
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Unlike the branch field, no character filter is applied here: Enter moves on and '*' opens
    ''' the document-type lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = Keys.Return Then

            TextBox2.Focus()
        End If
        'buscar tabla
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = Keys.Return Then

            Fecha2.Focus()
        End If
        If KeyAscii = Asc("*") Then

            ' '*' shows the date box's own Mensaje text in the popup instead of a lookup.
            Call Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only characters found in StringCadena pass; the others become 0 and are swallowed at the
        ' end.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = Keys.Return Then

                TextBox8.Focus()
            End If
            ' '+' opens a modal quick-client form for the current branch. On OK its number and its
            ' TextBox3 and TextBox2 values are copied in; otherwise the field, its Tag and label
            ' are cleared.
            If KeyAscii = Asc("+") Then

                Call Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)

                Dim frmCliente As New ClienteRapido

                frmCliente.codSucursal = TextBox17.Tag
                frmCliente.win = WinPopup1
                If frmCliente.ShowDialog() = DialogResult.OK Then

                    TextBox2.Text = frmCliente.TextBox1.Text
                    Label19.Text = frmCliente.TextBox3.Text & " " & frmCliente.TextBox2.Text
                Else

                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""

                End If
                frmCliente.Dispose()
                ' The form is re-enabled and refocused after the dialog closes.
                Me.Enabled = True
                TextBox2.Focus()
                ' Validation is run directly so the client field is checked at once, without
                ' waiting for focus to leave.
                TextBox2_Validated(sender, e)
                ' Zeroing the key makes the final check swallow the '+', so it never appears in
                ' the box.
                KeyAscii = 0
            End If

            If KeyAscii = Asc("*") Then

                ' The client lookup searches by the trimmed surname and first name, and also
                ' offers RUC and NUMCEDULA as extra columns.
                Call Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Val(Campo_clave_tablas)
                    TextBox2.Text = Campo_numero_tablas
                    Label19.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then

            e.Handled = True

        End If

    End Sub

End Class
End Namespace
