' Loads a delivery note with its header and detail lines into this form, and handles its toolbar
' buttons, grid clicks and keyboard navigation. AsignarDataBindsBuscar fetches the header into
' dsMoverVentas by number and binds it to the header controls. It then calls CargarDetalle, which
' reads the detail lines through the shared reader dr. The detail loaders all follow one pattern:
' build the tables, then for each reader row put its values into the line-entry controls, call
' MakeDataSet(0) and then limpiarDetalle, and finally bind the grids. TextBox1 holds the current
' record number, and every loader reads it, so it must be set before they run. StockNegativo,
' which CargarVentasConfig fills, decides whether verificastock rejects a quantity.
Imports FacturacionElectronica.NotaRemisionDE
Imports FacturacionElectronica.Configuracion

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Existing bindings are cleared first because adding a second binding for the same
        ' property of the same control throws an ArgumentException in Windows Forms.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        Dim nrocomprobante As Integer

        nrocomprobante = TextBox1.Text
        ' TextBox1 now holds the searched number, and the dataset query below,
        ' GetEstadoComprobante and CargarDetalle all read their key from it.
        TextBox1.Text = parametro_busqueda
        Dim tipoComprobante = ""
        dsMoverVentas = sentEntregaMercaderia.DsRecorrerDescripcion_Remision(CLng(TextBox1.Text.Trim), EmpCodigo, tipoComprobante)
        ' Each lookup field binds its internal code to Tag and its visible number to Text, with
        ' the description in a label beside it. The same pattern repeats for branch, voucher type,
        ' client, vehicle and driver; "Table.X" means column X of the table named Table.
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTICOMPROBANTE"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
        TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAENTREGA"))
        ' FECHATERMINO is bound only to whichever of TextBox31 or Fecha2 is in use, so just one of
        ' them receives the end date.
        If TextBox31.Visible = True Then
            TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
        Else : Fecha2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))

        End If
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))


        TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVEHICULO"))
        TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVEHICULO"))
        Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVEHICULO"))

        txtnrochapa.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHAPANRO"))
        TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))

        ' A temporary label is made a child of the form so that its Tag binding can pick up
        ' ELECTRONICO through the form's binding context.
        Dim fila_ As Label
        fila_ = New Label
        With fila_
            .Enabled = True
            .Parent = Me
            .Visible = True
        End With
        fila_.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.ELECTRONICO"))
        ' The electronic-status label is shown only when ELECTRONICO equals 1. Tag is an Object,
        ' so the comparison is late-bound.
        lblDatoComprobanteDE.Visible = (fila_.Tag = 1)
        ' Val returns 0 for text that is not numeric, so a non-numeric TextBox1 asks for the
        ' status of voucher 0.
        lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), getDatosTabla(False))
        ' The helper label is used only to read the flag and is disposed as soon as the flag has
        ' been used.
        fila_.Dispose()

        CheckBox2.DataBindings.Add(New Binding("Checked", dsMoverVentas, "Table.ESTADO"))
        LimpiarDatabinds()
        ' CargarDetalle keys on TextBox1, so it must run after the number is written at the top of
        ' this method.
        CargarDetalle()
    End Sub
    Sub verificastock()
        Dim cantidadstock As Decimal
        ' An empty quantity is treated as 0 so that the CDec conversion below does not fail on
        ' empty text.
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If
        Dim cantidadVenta As Decimal
        cantidadVenta = CDec(TxtMoneda3.Text)

        ' The reader returns the stock quantity of the product in TextBox9.Tag at the branch in
        ' TextBox17.Tag.
        dr3 = sentEntregaMercaderia.Producto_Sucursal(Val(TextBox9.Tag), TextBox17.Tag)
        ' The check applies only to products whose ACTUALIZARSTOCK value, looked up by the barcode
        ' in TextBox9, is 1.
        Dim ACTMOVDETALLE As Long = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
        While dr3.Read
            cantidadstock = dr3.Item("cantidad")

            If ACTMOVDETALLE = 1 Then
                ' Example: a request of 10 against a stock of 8 is rejected when StockNegativo is
                ' 0. Any other StockNegativo value lets it through.
                If cantidadVenta > cantidadstock And StockNegativo = 0 Then
                    men = " " & TextBox9.Text & "  Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                    ' The line entry is reset and focus goes back to the product code before the
                    ' message is shown.
                    agregarNuevoDetalle()
                    TextBox9.Focus()
                    MsgBox(men, MsgBoxStyle.Critical, "Remision")
                End If
            End If
        End While
        dr3.Close()
    End Sub
    Sub CargarVentasConfig()
        Try

            ' Errors are shown to the user. If the read fails, ControlLimite and StockNegativo keep
            ' their earlier values.
            dr2 = sentEntregaMercaderia.BuscarConfiguracion(EmpCodigo)
            Try

                ' When the configuration query returns several rows, the last row's values win;
                ' when it returns none, both settings stay as they were.
                While dr2.Read

                    ControlLimite = dr2.Item("ControlLimite")
                    StockNegativo = dr2.Item("StockNegativo")

                End While
            Finally
                ' Finally closes the reader even when a column read throws; the outer Catch then
                ' shows that error.
                dr2.Close()
            End Try
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Remision")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the detail grid from the lines of the sale whose number is in TextBox1, showing for
    ''' each product the quantity sold, the quantity delivered and the amount from Entrega_Ventas.
    ''' </summary>
    Sub CargarDetalleComprobante()
        Dim Cantidad As Decimal
        Dim Descuento As Decimal
        Dim Ivas As Decimal
        Dim codInterno As String
        Dim SubTotal As Decimal
        limpiarDetalle()
        ' A new DataSet is created before MakeTable and MakeTableDetVenta are called, so any
        ' earlier detail tables are left behind.
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drDetalleVentas2(Val(TextBox1.Text), venta)
        MakeTable()
        MakeTableDetVenta()
        Try

            While dr.Read

                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")


                ' The internal product code is looked up by barcode because Entrega_Ventas takes
                ' the internal code, not the barcode.
                codInterno = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA")
                'Monitoreo
                TxtMoneda4.Text = sentEntregaMercaderia.Entrega_Ventas(codInterno, CLng(TextBox1.Text), venta)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                Dim SubTotalL As Decimal
                ' Quantity still pending equals sold minus delivered. For example, 10 sold and 4
                ' delivered gives 6. Both texts are converted implicitly.
                SubTotalL = TxtMoneda3.Text - TxtMoneda2.Text


                ' Each row is first placed in the entry controls, then added by MakeDataSet(0);
                ' limpiarDetalle then empties the controls for the next row.
                MakeDataSet(0)
                limpiarDetalle()
            End While

        Finally
            ' The Finally block closes the reader and styles and binds the grid even when a read
            ' throws; that exception still propagates afterwards, since the outer Try has no
            ' Catch.
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()

            Try
                MakeDataStyle()
                dgDetalle.DataSource = detEntrega
                ' The last row is selected. With no rows the index would be -1, and any error
                ' raised here is caught and shown.
                dgDetalle.CurrentRowIndex = detEntrega.Rows.Count - 1

            Catch ex As Exception

                MsgBox(ex.ToString)
            End Try

        End Try
    End Sub
    ''' <summary>
    ''' Same flow as CargarDetalleComprobante, but the lines come from the transfer with this
    ''' number: the sold quantity column is CANTIDADTRANFERENCIA and the delivered amount comes from
    ''' Entrega_Transferenciaas.
    ''' </summary>
    Sub CargarDetalleComprobanteTransf()
        Dim Cantidad As Decimal
        Dim Descuento As Decimal
        Dim Ivas As Decimal
        Dim codInterno As String
        Dim SubTotal As Decimal
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drDetalleTransferencias2(Val(TextBox1.Text), venta)
        MakeTable()
        MakeTableDetVenta()
        Try

            While dr.Read

                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")


                codInterno = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

                TxtMoneda3.Text = dr.Item("CANTIDADTRANFERENCIA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA")
                'Monitoreo
                TxtMoneda4.Text = sentEntregaMercaderia.Entrega_Transferenciaas(codInterno, CLng(TextBox1.Text), venta)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                Dim SubTotalL As Decimal
                ' Example: 12 transferred and 12 delivered gives 0 pending.
                SubTotalL = TxtMoneda3.Text - TxtMoneda2.Text

                MakeDataSet(0)
                limpiarDetalle()
            End While

        Finally
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()

            Try
                MakeDataStyle()
                dgDetalle.DataSource = detEntrega
                dgDetalle.CurrentRowIndex = detEntrega.Rows.Count - 1

            Catch ex As Exception

                MsgBox(ex.ToString)
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved lines of the delivery note numbered in TextBox1. Each line carries only a
    ''' quantity, and the quantities are summed into Total.
    ''' </summary>
    Sub CargarDetalle()
        Dim Total As Decimal
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drDetalleRemision(Val(TextBox1.Text))
        MakeTable()
        Dim Cantidad As Decimal
        Dim Descuento As Decimal
        Dim Ivas As Decimal
        Dim codInterno As String


        Try

            While dr.Read

                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")

                TxtMoneda13.Text = dr.Item("CANTIDAD")


                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                ' Total accumulates the line quantities, so lines of 3 and 2.5 give 5.5.
                Total = Total + TxtMoneda13.Text


                MakeDataSet(0)

                limpiarDetalle()


            End While

        Finally
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try
                ' The grid is bound only when the table has rows. Otherwise its styles and data
                ' source are cleared, so an empty note shows a blank grid.
                If detEntrega.Rows.Count <> 0 Then

                    dgDetalle.DataSource = myDataSet.tables("detEntrega")
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

                '----------------------------DETALLE DE VENTAS-----------------------
                If detEntregaDetVentas.Rows.Count <> 0 Then
                    ' The sales-detail grid follows the same rule, using its own table's row
                    ' count.
                    dgDetVentas.DataSource = myDataSet.tables("detEntregaDetVentas")
                Else
                    dgDetVentas.TableStyles.Clear()
                    dgDetVentas.DataSource = Nothing
                End If


            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' The voucher fields are made editable before nuevo2 so that a new entry can be typed into
    ''' them.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        TextBox5.ReadOnly = False
        nuevo2()
    End Sub
    Sub traerdatosempresa()
        Dim codtipocom As Integer
        Try

            ' Looks up the internal code of voucher type "CON"; 0 means the lookup found no match.
            codtipocom = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "CON", EmpCodigo, True)
            If (codtipocom) = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If

            ' The query runs even when the code is 0, with the codes of this machine, company and
            ' branch.
            dr = sentdetpc.Ultimo(codtipocom, IpMaquina, EmpCodigo, SucCodigo)


            Try
                ' If several rows come back, the last one sets Timbrado and the validity dates.
                While dr.Read
                    Timbrado = dr.Item("NROTIMBRADO")
                    iniciovigencia = dr.Item("FECHAVALIDEZINICIO")
                    finvigencia = dr.Item("FECHAVALIDEZFIN")
                End While
            Catch
            Finally
                ' Read errors are swallowed here and by the outer Catch, so Timbrado and the dates
                ' keep their earlier values.
                dr.Close()
            End Try

        Catch : End Try
    End Sub


    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        ' RadioButton1 is cleared before Eliminar runs.
        RadioButton1.Checked = False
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
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' The two Volcar buttons swap visibility, showing Volcar2 while the pointer is over the area
    ''' and Volcar1 once it leaves.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' The GotFocus handlers pass True and the LostFocus handlers pass False to MoverLinea for the
    ''' line-entry fields.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Sub DecimalMoneda()
        ' Reads the decimal setting of the currency whose number is in TextBox11.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, EmpCodigo, True)
        ' A currency with 0 decimals gets 0 display decimals; any other value gets
        ' CANDECIMALESIMPORTE.
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim myGrid As DataGrid
            myGrid = sender
            Dim myHitInfo As DataGrid.HitTestInfo
            ' A click outside the rows gives a hit-test row of -1, which makes the Item lookup
            ' throw; the empty Catch then ignores the click.
            myHitInfo = myGrid.HitTest(e.X, e.Y)
            ' Linea takes the value of the first column of the clicked row, and CargarLinea loads
            ' that line for editing.
            Linea = dgDetalle.Item(myHitInfo.Row, 0)
            dgDetalle.Select(myHitInfo.Row)
            CargarLinea()
            TxtMoneda13.Focus()
        Catch : End Try
    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' The arrow keys move focus between the header fields, Up to the previous field and Down
        ' to the next.
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox29.Focus()
        End Select
    End Sub



    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up : TextBox29.Focus()
            Case Keys.Down : TextBox31.Focus()

        End Select
    End Sub

    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up : TextBox30.Focus()
            Case Keys.Down : TextBox32.Focus()
        End Select
    End Sub

    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox31.Focus()
            Case Keys.Down : TextBox33.Focus()
        End Select
    End Sub

    Private Sub TextBox33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox32.Focus()
            Case Keys.Down : TextBox37.Focus()
        End Select
    End Sub

    Private Sub TextBox37_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox33.Focus()
            ' Setting e.Handled stops the key from being processed further once focus has moved.
            Case Keys.Down : TextBox40.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox38_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox38.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox37.Focus() : e.Handled = True
            Case Keys.Down : TextBox39.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            ' Up and Down both jump between the product code and the quantity field.
            Case Keys.Down : TxtMoneda13.Focus() : e.Handled = True
            Case Keys.Up : TxtMoneda13.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
    End Sub
    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox9.Focus() : e.Handled = True
            Case Keys.Up : TextBox9.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is dropped by setting KeyAscii to 0, which marks
        ' the key as handled at the end.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter (13) moves to TextBox4, but only when StringCadena contains it.
            If (KeyAscii = 13) Then
                TextBox4.Focus()
            End If
        End If
        ' The asterisk (42) opens the voucher-type lookup, filtered to types that appear in sales
        ' or transfers. It is reached only when StringCadena contains "*", because any other
        ' character has already been turned into 0.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "(CODCOMPROBANTE IN (SELECT DISTINCT CODCOMPROBANTE FROM VENTAS) OR CODCOMPROBANTE IN (SELECT DISTINCT CODCOMPROBANTE FROM TRANFERENCIA)) AND " & EmpCodigo & " = ", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero Campo_clave_tablas means a row was picked; its code goes to Tag and its
            ' number to Text.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
