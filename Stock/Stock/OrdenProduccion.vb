' Windows Forms screen for production orders: a header with branch, voucher, supplier, date and
' two exchange rates, a grid of products to make, and a grid of raw materials derived from them.
' Navigation and search move a BindingContext over the dataset ds and rebind the header fields,
' while New and Cancel clear the form and reload through VerificarDatos. Product lines are typed
' into entry fields, validated, and then appended to or edited in dtProductos. dtMateriaPrima rows
' are tied to a product line by their linn column, so deleting a product also removes and
' renumbers its materials. Saving needs rows in both tables and the recalculo flag set, then
' inserts through the sentOrdenProduccion object and prints three copies.
Imports SentOrdenProduccion
Imports Funcion
Imports stock.MdBuscador

Namespace stock
Partial Public Class OrdenProduccion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object used for the insert, the delete and the product and raw-material queries
    ''' below.
    ''' </summary>
    Dim sentOrdenProduccion As SentOrdenProduccion.OrdenProduccion

    ''' <summary>
    ''' Lookup helper used to turn the branch number into its key and description, and to check for
    ''' dependent records before deleting.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Set to True in each path that reloads the record list (save, delete, cancel), right before
    ''' VerificarDatos runs.
    ''' </summary>
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' Dataset whose "Table" member drives record navigation through BindingContext; every position
    ''' set in this class indexes into it.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' estadoDetalle 2 means the entry fields are editing the existing product row at index linea;
    ''' any other value makes MakeDatasetProductos append a new row instead.
    ''' </summary>
    Dim estadoDetalle, linea, i As Integer
    Dim dtProductos, dtMateriaPrima As DataTable
    ''' <summary>
    ''' aux and costo receive a line's quantity and unit cost when that line is loaded back into the
    ''' entry fields.
    ''' </summary>
    Dim aux, cantidad, costo As Decimal
    ''' <summary>
    ''' depsalida is passed to the raw-material query, the insert and the delete.
    ''' </summary>
    Dim newRow1 As DataRow, depsalida As Long
    ''' <summary>
    ''' Written to the COSTOPP column of each appended product row; AgregarNuevosProductos resets it
    ''' to zero.
    ''' </summary>
    Dim XCostoPP As Decimal
    ''' <summary>
    ''' Must be True for Grabar to reach the insert.
    ''' </summary>
    Dim recalculo As Boolean
    ''' <summary>
    ''' Searched by CODORDENPRODUCCION; the index of the matching row is used as the binding
    ''' position in ds.
    ''' </summary>
    Dim dtcodigo As DataTable

    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgProductos As System.Windows.Forms.DataGrid
    Friend WithEvents dgMateriaPrima As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda

    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            LimpiarDatabinds()
            Limpiar()
            ' A new order starts dated today in short date format.
            TextBox6.Text = Now.ToShortDateString
            MonedaPredeterminada()
            ' The branch number defaults to "2"; its key goes into Tag and its description into
            ' Label2, both looked up by NUMSUCURSAL within the current company.
            TextBox2.Text = "2"
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            Label2.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            Button1.Visible = False
        Catch ex As Exception
            ' On any failure the user gets a generic message, and the Finally block still puts
            ' focus on the branch box.
            Mensaje("Ha ocurrido un error grave!!")
        Finally
            TextBox2.Focus()

        End Try
    End Sub

    Public Sub Grabar()
        ' Checks run in field order and stop at the first empty one, which then receives focus.
        If TextBox2.Text = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensaje("El Comprobante no tiene un Rango asignado")
            TextBox4.Focus()
        ElseIf TextBox5.Text = "" Then
            Mensaje("Ingrese un Proveedor")
            TextBox5.Focus()
        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese una fecha")
            TextBox6.Focus()
        Else
            ' A rate of "0" means no quotation exists for the entered date, and "" means none was
            ' typed; either case stops the save.
            Select Case TxtMoneda1.Text
                Case "0"
                    Mensaje("No existe una cotizacion para la fecha " & TextBox6.Text.Trim)
                    TxtMoneda1.Focus()
                    Exit Sub
                Case ""
                    Mensaje("Ingrese una cotizacion")
                    TxtMoneda1.Focus()
                    Exit Sub
            End Select
            Select Case TxtMoneda2.Text
                Case "0"
                    Mensaje("No existe una cotizacion para la fecha " & TextBox6.Text.Trim)
                    TxtMoneda2.Focus()
                    Exit Sub

                Case ""
                    Mensaje("Ingrese una cotizacion")
                    TxtMoneda2.Focus()
                    Exit Sub
            End Select

            ' When a detail table is empty, the save is skipped and the product entry fields are
            ' cleared for input.
            If dtProductos.Rows.Count = 0 Then
                Mensaje("El comprobante no contiene lineas de detalle")
                AgregarNuevosProductos()
            ElseIf dtMateriaPrima.Rows.Count = 0 Then
                Mensaje("El comprobante no contiene lineas de detalle")
                AgregarNuevosProductos()
            ElseIf Not recalculo Then
                Mensaje("Debe recalcular la materia prima antes de grabar")
            Else
                Dim grabado As Boolean = False
                ' The insert only runs while the caption reads "&Grabar"; in "&Grabar Mod." mode
                ' the block below only restores the caption.
                If cmdGrabar.Text = "&Grabar" Then
                    ' Keys are read from the Tag properties, the date and note from Text, and both
                    ' rates in base form through TxtMonedaBase.
                    If sentOrdenProduccion.Insertar(TextBox2.Tag, TextBox3.Tag, TextBox5.Tag, TextBox6.Text, TextBox7.Text, TextBox8.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProductos, dtMateriaPrima, IpMaquina, UsuCodigo, EmpCodigo, depsalida, TextBox4.Text) Then
                        grabado = True
                        Mensaje("Registro guardado correctamente")
                    Else
                        Mensaje("El registro no se ha guardado")
                    End If
                End If
                HabilitarBotones()
                cmdNuevo.Focus()
                CargarDatos = True
                If cmdGrabar.Text = "&Grabar Mod." Then
                    cmdGrabar.Text = "&Grabar"
                Else
                    ' After a new record the list is reloaded and moved to its last row before the
                    ' fields are rebound.
                    Limpiar()
                    VerificarDatos()
                    BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
                    AsignarDataBinds(ds)
                End If
                Dim a As Integer
                ' Three copies are printed only after a successful insert.
                If grabado Then
                    For a = 1 To 3
                        ImprimirOrdenProduccion()
                    Next
                End If
                Button1.Visible = True
                ' Finds the current order's row in dtcodigo; y counts from 1, so y - 1 is the
                ' position. For example, a key in the third row makes the loop exit with y = 3 and
                ' sets position 2.
                Dim iz As Long = dtcodigo.Rows.Count
                Dim y As Long
                For y = 1 To iz
                    If dtcodigo.Rows(y - 1).Item("CODORDENPRODUCCION") = Val(TextBox1.Text) Then
                        Exit For
                    End If
                Next
                BindingContext(ds, "Table").Position = y - 1
            End If
        End If

    End Sub

    Public Sub Eliminar()
        ' A key of zero means no saved order is loaded, so there is nothing to delete.
        If Val(TextBox1.Text) = 0 Then
            Exit Sub
        End If
        ' Maximo returns the highest CODORDENAFECTADA that refers to this order; a value above
        ' zero means finished-product entries already point to it, so deletion is refused.
        If sentFuncion.Maximo("CODORDENAFECTADA", "ORDENAFECTADA WHERE CODORDENPRODUCCION = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta Orden no se puede eliminar por que ya fue ingresada como Producto terminado")
        Else
            Dim MensajeEliminar As New frmMensaje
            MensajeEliminar.lblMensaje.Text = "Desea eliminar el Comprobante"
            MensajeEliminar.ShowDialog()
            If MensajeEliminar.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The delete receives the order and branch keys plus both detail tables and
                ' depsalida.
                If sentOrdenProduccion.Eliminar(Val(TextBox1.Text), Val(TextBox2.Tag), dtMateriaPrima, dtProductos, depsalida) Then
                    Mensaje("Registro eliminado correctamente")
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            ' The dialog is disposed whichever answer was given.
            MensajeEliminar.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    Public Sub Cancelar()

        ' Leaves edit mode without saving. In modification mode only the caption is restored;
        ' otherwise the form is cleared and the list reloaded.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        Button1.Visible = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()

        End If
        cmdNuevo.Focus()
    End Sub

    Public Sub Primero()
        ' Each navigation method first runs VerificarDatos, then changes the position, then calls
        ' AsignarDataBinds so the fields show the new current row.
        VerificarDatos()
        BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        ' Steps back one row from the current position.
        BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' Steps forward one row from the current position.
        BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Buscar()

        ' Lists orders as "number/voucher description" with the date in dd/mm/yyyy (style 103),
        ' filtered by company; the chosen key comes back in Campo_clave_tablas.
        MdBuscador.Buscar_Tabla_Ultimo("ORDENPRODUCCIONCABECERA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE", "CAST(OP.NUMEROOP AS VARCHAR(9)) +'/'+ RTRIM(T.DESCOMPROBANTE)", "OP.CODORDENPRODUCCION", "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Orden Produccion", "OP.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")

        ' An empty or non-numeric key gives Val = 0, so the form is left unchanged.
        If Val(Campo_clave_tablas) Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(Campo_clave_tablas))
            ' Same row lookup as in Grabar, so the navigation position matches the record that was
            ' found.
            Dim iz As Long = dtcodigo.Rows.Count
            Dim y As Long
            For y = 1 To iz
                If dtcodigo.Rows(y - 1).Item("CODORDENPRODUCCION") = Campo_clave_tablas Then
                    Exit For
                End If
            Next
            BindingContext(ds, "Table").Position = y - 1
        End If
    End Sub
    Private Sub CargarProductos()
        Dim dtAux As New DataTable("dtProductos")
        ' The products saved for the order in TextBox1 replace the current table after the old
        ' rows of both tables are cleared.
        dtAux = sentOrdenProduccion.DsRecorrerProductos(Val(TextBox1.Text))
        AgregarNuevosProductos()
        dtMateriaPrima.Rows.Clear()
        dtProductos.Rows.Clear()
        dtProductos = dtAux
        MakeStyleProductos()
        ' Materials are reloaded in mode 2 from the saved order.
        CargarMateriaPrima(2)
        Dim rowcount As Integer
        If dtProductos.Rows.Count <> 0 Then
            dgMateriaPrima.DataSource = dtMateriaPrima
            ' The current cell is moved to the last row so each grid shows its final line.
            rowcount = dtMateriaPrima.Rows.Count - 1
            Dim d As New DataGridCell(rowcount, 0)
            dgMateriaPrima.CurrentCell = d

            dgProductos.DataSource = dtProductos
            rowcount = dtProductos.Rows.Count - 1
            Dim d2 As New DataGridCell(rowcount, 0)
            dgProductos.CurrentCell = d2
        Else
            ' With no products, both grids lose their styles and data sources, which leaves them
            ' blank.
            dgMateriaPrima.TableStyles.Clear()
            dgMateriaPrima.DataSource = Nothing
            dgProductos.TableStyles.Clear()
            dgProductos.DataSource = Nothing
        End If
        AgregarNuevosProductos()
    End Sub

    Private Sub MakeTableProductos()
        ' Quantity, cost and total are string columns that hold the entry text as typed. COSTOPP
        ' written elsewhere resolves to CostoPp because DataColumnCollection name lookup ignores
        ' case when only one column matches.
        dtProductos = New DataTable("dtProductos")

        dtProductos.Clear()
        Dim dcLinx As New DataColumn("LIN", GetType(Int64))
        Dim dcCodigo As New DataColumn("CODPRODUCTO", GetType(Int32))
        Dim dcCodBarra As New DataColumn("CODIGOBARRA", GetType(String))
        Dim dcProducto As New DataColumn("PRODUCTO", GetType(String))
        Dim dcCantidad As New DataColumn("CANTIDAD", GetType(String))
        Dim dcCosto As New DataColumn("COSTO", GetType(String))
        Dim dcTotal As New DataColumn("TOTAL", GetType(String))
        Dim dcCostoPp As New DataColumn("CostoPp", GetType(String))

        dtProductos.Columns.Add(dcLinx)
        dtProductos.Columns.Add(dcCodigo)
        dtProductos.Columns.Add(dcCodBarra)
        dtProductos.Columns.Add(dcProducto)
        dtProductos.Columns.Add(dcCantidad)
        dtProductos.Columns.Add(dcCosto)
        dtProductos.Columns.Add(dcTotal)
        dtProductos.Columns.Add(dcCostoPp)

    End Sub

    Private Sub MakeDatasetProductos()
        ' In edit mode the selected row is overwritten in place and COSTOPP keeps its old value.
        If estadoDetalle = 2 Then
            dtProductos.Rows(linea).Item("CODPRODUCTO") = TextBox9.Tag
            dtProductos.Rows(linea).Item("CODIGOBARRA") = TextBox9.Text
            dtProductos.Rows(linea).Item("PRODUCTO") = TextBox10.Text
            dtProductos.Rows(linea).Item("CANTIDAD") = TxtMoneda3.Text
            dtProductos.Rows(linea).Item("COSTO") = TxtMoneda4.Text
            dtProductos.Rows(linea).Item("TOTAL") = TxtMoneda5.Text
            ' Resetting linea and estadoDetalle makes the next add append instead of overwrite.
            linea = 0
            estadoDetalle = 0
        Else
            ' LIN is the row count plus one; with two rows, the new row gets LIN 3 and is written
            ' at index 2.
            i = dtProductos.Rows.Count + 1
            newRow1 = dtProductos.NewRow
            newRow1.Item("LIN") = i
            dtProductos.Rows.Add(newRow1)

            dtProductos.Rows(i - 1).Item("CODPRODUCTO") = TextBox9.Tag
            dtProductos.Rows(i - 1).Item("CODIGOBARRA") = TextBox9.Text
            dtProductos.Rows(i - 1).Item("PRODUCTO") = TextBox10.Text
            dtProductos.Rows(i - 1).Item("CANTIDAD") = TxtMoneda3.Text
            dtProductos.Rows(i - 1).Item("COSTO") = TxtMoneda4.Text
            dtProductos.Rows(i - 1).Item("TOTAL") = TxtMoneda5.Text
            dtProductos.Rows(i - 1).Item("COSTOPP") = XCostoPP

        End If
    End Sub

    Private Sub MakeStyleProductos()
        Dim ts As New DataGridTableStyle
        Dim cts As DataGridTextBoxColumn
        ' The style only applies to a bound table named "dtProductos". CODPRODUCTO and CostoPp get
        ' no column style, so they stay hidden in the grid.
        ts.MappingName = "dtProductos"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        ts.ReadOnly = True

        cts = New DataGridTextBoxColumn
        cts.MappingName = "LIN"
        cts.HeaderText = "LIN"
        cts.Width = 20
        ts.GridColumnStyles.Add(cts)

        cts = New DataGridTextBoxColumn
        cts.MappingName = "CODIGOBARRA"
        cts.HeaderText = "CODIGO"
        cts.Width = 100
        ts.GridColumnStyles.Add(cts)

        cts = New DataGridTextBoxColumn
        cts.MappingName = "PRODUCTO"
        cts.HeaderText = "PRODUCTO"
        cts.Width = 250
        ts.GridColumnStyles.Add(cts)

        cts = New DataGridTextBoxColumn
        cts.MappingName = "CANTIDAD"
        cts.HeaderText = "CANTIDAD"
        cts.Width = 70
        ts.GridColumnStyles.Add(cts)

        cts = New DataGridTextBoxColumn
        cts.MappingName = "COSTO"
        cts.HeaderText = "COSTO"
        cts.Width = 70
        ts.GridColumnStyles.Add(cts)

        cts = New DataGridTextBoxColumn
        cts.MappingName = "TOTAL"
        cts.HeaderText = "TOTAL"
        cts.Width = 70
        ts.GridColumnStyles.Add(cts)

        ts.SelectionBackColor = Color.PaleGreen

        dgProductos.ReadOnly = True
        dgProductos.TableStyles.Clear()
        dgProductos.TableStyles.Add(ts)

    End Sub

    Private Sub AgregarProductos()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese un Producto")
            TextBox9.Text = ""
        Else
            ' The quantity must be neither "0" nor empty, and the cost below follows the same
            ' rule, before the line is added.
            Select Case TxtMoneda3.Text
                Case "0"
                    Mensaje("La cantidad a producir no puede ser cero")
                    TxtMoneda3.Focus()
                    Exit Sub
                Case ""
                    Mensaje("Ingrese la cantidad a producir")
                    TxtMoneda3.Focus()
                    Exit Sub
            End Select
            Select Case TxtMoneda4.Text
                Case "0"
                    Mensaje("El producto ingresado no tiene costo")
                    TxtMoneda4.Focus()
                    Exit Sub
                Case ""
                    Mensaje("El producto ingresado no tiene costo")
                    TxtMoneda4.Focus()
                    Exit Sub
            End Select
            Dim dtAux As DataTable
            Dim i As Integer
            Dim itotal As Decimal
            dtAux = New DataTable
            ' Looks up the product's materials for depsalida and the current company.
            dtAux = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), depsalida, EmpCodigo)

            For i = 0 To dtAux.Rows.Count - 1
                cantidad = dtAux.Rows(i).Item("CANTIDAD")
                itotal = CDec(cantidad) * CDec(TxtMoneda3.Text)
                aux = dtAux.Rows(i).Item("STOCK")
            Next
            dtAux.Dispose()
            ' The row is written or updated, then the grid is restyled, rebound and moved to its
            ' last row.
            MakeDatasetProductos()
            MakeStyleProductos()
            dgProductos.DataSource = dtProductos
            Dim rowcount As Integer
            rowcount = dtProductos.Rows.Count - 1
            Dim d As New DataGridCell(rowcount, 0)
            dgProductos.CurrentCell = d

            HabilitarMoneda()
        End If
    End Sub

    Private Sub AgregarNuevosProductos()
        ' Clears the product entry line and its pending cost.
        XCostoPP = 0
        TextBox9.Text = ""
        TextBox9.Tag = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        ' Focus goes to the product code while saving is enabled, and otherwise to the New button.
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If


    End Sub

    Private Sub CargarLineaProductos()
        ' The string columns convert implicitly to Decimal; quantity "4" and cost "2.50" display a
        ' total of 10.
        aux = dtProductos.Rows(linea).Item("CANTIDAD")
        costo = dtProductos.Rows(linea).Item("COSTO")
        TextBox9.Tag = dtProductos.Rows(linea).Item("CODPRODUCTO")
        TextBox9.Text = dtProductos.Rows(linea).Item("CODIGOBARRA")
        TextBox10.Text = dtProductos.Rows(linea).Item("PRODUCTO")
        TxtMoneda3.TextoSQL(aux)
        TxtMoneda4.TextoSQL(costo)
        TxtMoneda5.TextoSQL(costo * aux)
    End Sub

    Private Sub EliminarProductos()
        If linea >= 0 Then
            ' With no product code loaded there is no line to delete, so the grid selection is
            ' dropped and the code box refocused.
            If TextBox9.Text = "" Then
                Try
                    dgProductos.UnSelect(dgProductos.CurrentRowIndex)
                Catch ex As Exception
                Finally
                    TextBox9.Focus()
                End Try
                Exit Sub
            Else
                Dim msgEliminar As New frmMensaje
                msgEliminar.lblMensaje.Text = "Desea eliminar este detalle?"
                msgEliminar.ShowDialog()
                If msgEliminar.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim ds1 As New DataSet
                    ' xLinea keeps the selected index, and linea is reset to 0 before the
                    ' deletion.
                    Dim xLinea As Integer = linea
                    Dim ix As Long
                    Dim XLx As Integer
                    XLx = xLinea
                    linea = 0
                    Try
                        dtProductos.Rows(xLinea).Delete()
                        ' Materials of product line N carry linn = N, which is the zero-based
                        ' index plus one.
                        dtMateriaPrima.DefaultView.RowFilter = "linn = " & xLinea + 1 & " "
                        Dim zzz As Long
                        Dim lx As Long
                        zzz = dtMateriaPrima.DefaultView.Count - 1
                        lx = zzz
                        ' Each delete shrinks the filtered view, so ix steps back to keep removing
                        ' the first row. For three matches, zzz goes 2, 1, 0, -1, and the loop
                        ' exits once ix = 0 exceeds zzz.
                        For ix = 0 To lx
                            If ix <= zzz Then
                                dtMateriaPrima.DefaultView.Delete(ix)
                                zzz = zzz - 1
                                ix = ix - 1
                            Else
                                Exit For
                            End If
                        Next
                        dtMateriaPrima.DefaultView.RowFilter = ""
                        If dtMateriaPrima.Rows.Count = 0 Then
                            dgMateriaPrima.DataSource = Nothing
                        Else
                            Dim nLin As Integer = 0
                            For xLinea = 0 To dtMateriaPrima.Rows.Count - 1
                                ' Rows loaded from the database stay in Rows marked Deleted, and
                                ' reading their fields throws, so they are skipped. Surviving rows
                                ' are renumbered 1, 2, 3 and so on.
                                If dtMateriaPrima.Rows(xLinea).RowState = DataRowState.Deleted Then Continue For
                                nLin += 1
                                dtMateriaPrima.Rows(xLinea).Item("Lin") = nLin
                            Next
                        End If
                    Catch ex As Exception
                        Mensaje("Seleccione una Linea!")
                    End Try


                    Dim nProd As Integer = 0
                    For xLinea = 0 To dtProductos.Rows.Count - 1
                        ' Product lines are renumbered the same way so LIN stays continuous after
                        ' the deletion.
                        If dtProductos.Rows(xLinea).RowState = DataRowState.Deleted Then Continue For
                        nProd += 1
                        dtProductos.Rows(xLinea).Item("Lin") = nProd
                    Next


                    If dtMateriaPrima.Rows.Count > 0 Then
                        Dim k As Long = dtMateriaPrima.DefaultView.Count
                        For i = 0 To dtMateriaPrima.Rows.Count - 1
                            If dtMateriaPrima.Rows(i).RowState = DataRowState.Deleted Then Continue For
                            Dim carga As String = dtMateriaPrima.Rows(i).Item("linn")
                            If dtMateriaPrima.Rows(i).Item("linn") > XLx + 1 Then
                                dtMateriaPrima.Rows(i).Item("linn") = CInt(dtMateriaPrima.Rows(i).Item("linn")) - 1
                            End If
                        Next
                    End If

                    If dtMateriaPrima.Rows.Count = 0 Then
                        dgMateriaPrima.DataSource = Nothing
                    Else
                        dgMateriaPrima.DataSource = dtMateriaPrima
                    End If

                    estadoDetalle = 0
                Else
                    dgProductos.UnSelect(dgProductos.CurrentRowIndex)
                End If
                msgEliminar.Dispose()
            End If
        End If
        ' Rebinds the product grid to its last row, or blanks both grids when no products remain.
        If dtProductos.Rows.Count <> 0 Then
            dgProductos.DataSource = dtProductos
            Dim rowcount As Integer
            rowcount = dtProductos.Rows.Count - 1
            Dim d As New DataGridCell(rowcount, 0)
            dgProductos.CurrentCell = d
        Else
            dgProductos.TableStyles.Clear()
            dgProductos.DataSource = Nothing
            dgMateriaPrima.TableStyles.Clear()
            dgMateriaPrima.DataSource = Nothing
        End If

        AgregarNuevosProductos()
        HabilitarMoneda()

    End Sub

    Private Sub CargarMateriaPrima(Optional ByVal tipo As Integer = 0)
        Dim dtAux As New DataTable("dtMateriaPrima")
        dtAux.Rows.Clear()
        ' Mode 0 reads the recipe of the product in TextBox9 for the branch key. Modes 1 and 2
        ' read the saved order in TextBox1 with that flag. Any other value keeps the new empty
        ' table.
        If tipo = 0 Then
            dtAux = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo)
        ElseIf tipo = 1 Then
            dtAux = sentOrdenProduccion.DsRecorrerMateriaPrima(Val(TextBox9.Tag), Val(TextBox1.Text), 1)
        ElseIf tipo = 2 Then
            dtAux = sentOrdenProduccion.DsRecorrerMateriaPrima(Val(TextBox9.Tag), Val(TextBox1.Text), 2)
        End If
        ' The loaded table replaces dtMateriaPrima, and the grid is then restyled and the product
        ' entry line cleared.
        dtMateriaPrima = dtAux
        AgregarNuevaMateriaPrima()
        MakeStyleMateriaPrima()
        AgregarNuevosProductos()
    End Sub


End Class
End Namespace
