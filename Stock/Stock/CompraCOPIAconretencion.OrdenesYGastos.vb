' Keeps three detail lists of a purchase form in in-memory DataTables shown in DataGrids: linked
' purchase orders, purchase expenses, and price percentages per client type. For orders and
' expenses, the entry text boxes hold the current line, with the Text showing the visible value
' and the Tag holding the code. MakeDataSet copies them into the table, MakeDataStyle styles the
' grid, and AgregarNuevo clears the inputs. EstadoDetalle3/Linea_3 (orders) and
' EstadoDetalle4/Linea_4 (expenses) are shared state: a value of 2 plus a 1-based line number
' means the next save overwrites that row instead of appending. The Carga methods rebuild each
' list for the purchase number in TextBox1 by pushing every stored row through the same text boxes
' and save path.
Namespace Stock
Partial Public Class CompraCOPIAconretencion
    Inherits System.Windows.Forms.Form

    'Variables OrdenCompra

    Public Sub CargaOrdenCompra()

        ' Empties the table before reloading so rows from a previously shown purchase do not
        ' remain; detOrdenCompra must already exist, which means MakeTableOrdenCompra has run.
        detOrdenCompra.Rows.Clear()

        Dim dtOrdenCompra As DataTable
        ' Val returns 0 for a blank or non-numeric purchase number, so that is what gets passed to
        ' the query then.
        dtOrdenCompra = sentCompras.DsRecorrerOrdenCompra(Val(TextBox1.Text))

        LimpiarOrdenCompra()

        Try

            Dim i As Integer

            ' Each stored row is written into the entry boxes first, because
            ' MakeDataSetOrdenCompra reads its values from TextBox14/TextBox15 and their Tags
            ' rather than from the data row.
            For i = 0 To dtOrdenCompra.Rows.Count - 1
                TextBox14.Text = dtOrdenCompra.Rows(i).Item("COMPROBANTE")
                TextBox14.Tag = dtOrdenCompra.Rows(i).Item("CODCOMPROBANTE")
                TextBox15.Text = dtOrdenCompra.Rows(i).Item("NUMORDENCOMPRA")
                TextBox15.Tag = dtOrdenCompra.Rows(i).Item("CODORDENCOMPRA")
                MakeDataSetOrdenCompra()
                ' Clears only the Text of the two boxes; the Tags keep the last codes until the
                ' next row overwrites them.
                AgregarNuevaOrden()
            Next


        Catch ex As Exception
            ' Shows the full exception text; rows already copied before the failure stay in the
            ' table.
            MsgBox(ex.ToString)
        Finally
            ' Runs even when the loop fails, so the grid style is applied however many rows were
            ' loaded.
            MakeDataStyleOrdenCompra()

        End Try

    End Sub

    ''' <summary>
    ''' Builds the empty order table. Its name "detOrdenCompra" has to match the MappingName used in
    ''' MakeDataStyleOrdenCompra, or the grid will not apply the style.
    ''' </summary>
    Private Sub MakeTableOrdenCompra()

        detOrdenCompra = New DataTable("detOrdenCompra")
        Dim linea As New DataColumn("Lin", GetType(System.Int64))
        Dim CodOrdenCompra As New DataColumn("CodOrdenCompra", GetType(System.Int64))
        Dim CodComprobante As New DataColumn("CodComprobante", GetType(System.Int64))
        Dim Comprobante As New DataColumn("Comprobante", GetType(System.String))
        Dim Numero As New DataColumn("Numero", GetType(System.Int64))


        detOrdenCompra.Columns.Add(linea)
        detOrdenCompra.Columns.Add(CodOrdenCompra)
        detOrdenCompra.Columns.Add(CodComprobante)
        detOrdenCompra.Columns.Add(Comprobante)
        detOrdenCompra.Columns.Add(Numero)

    End Sub

    ''' <summary>
    ''' The edit branch is taken only when CargarLineaOrdenCompra has set EstadoDetalle3 to 2.
    ''' Linea_3 is the 1-based line number, so row index Linea_3 - 1 is updated. For example,
    ''' Linea_3 = 3 writes to Rows(2).
    ''' </summary>
    Private Sub MakeDataSetOrdenCompra()

        If EstadoDetalle3 = 2 Then

            detOrdenCompra.Rows(Linea_3 - 1).Item("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(Linea_3 - 1).Item("CodOrdenCompra") = TextBox15.Tag
            detOrdenCompra.Rows(Linea_3 - 1).Item("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(Linea_3 - 1).Item("Numero") = TextBox15.Text

            ' Resets the edit state so that the next save appends a new row instead of overwriting
            ' this one again.
            Linea_3 = 0
            EstadoDetalle3 = 0
        Else

            Dim Dr As Data.DataRow
            Dim NroLinea As Integer

            ' The new line number is the row count plus one. With 2 rows, the new row gets Lin 3
            ' and is then addressed as Rows(2). This works only while Lin matches position + 1,
            ' which the renumbering after a delete keeps true.
            NroLinea = detOrdenCompra.Rows.Count + 1

            Dr = detOrdenCompra.NewRow
            Dr.Item("Lin") = NroLinea
            ' The row is added to the table first and then filled through its index in Rows.
            detOrdenCompra.Rows.Add(Dr)

            detOrdenCompra.Rows(NroLinea - 1).Item("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(NroLinea - 1).Item("CodOrdenCompra") = TextBox15.Tag
            detOrdenCompra.Rows(NroLinea - 1).Item("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(NroLinea - 1).Item("Numero") = TextBox15.Text

        End If

    End Sub

    Private Sub MakeDataStyleOrdenCompra()

        Dim TableStyle1 As New DataGridTableStyle
        TableStyle1.MappingName = "detOrdenCompra"
        TableStyle1.AlternatingBackColor = Color.LightGray
        TableStyle1.AllowSorting = False

        Dim TextCol1 As New DataGridTextBoxColumn
        TextCol1.MappingName = "Lin"
        TextCol1.HeaderText = "N°"
        ' Width 0 hides the Lin column in the grid while keeping it mapped. The code columns are
        ' not listed, so only Comprobante and Numero are visible.
        TextCol1.Width = 0
        TableStyle1.GridColumnStyles.Add(TextCol1)


        TextCol1 = New DataGridTextBoxColumn
        TextCol1.MappingName = "Comprobante"
        TextCol1.HeaderText = "Comprobante"
        TextCol1.Width = 150
        TableStyle1.GridColumnStyles.Add(TextCol1)

        TextCol1 = New DataGridTextBoxColumn
        TextCol1.MappingName = "Numero"
        TextCol1.HeaderText = "Número"
        TextCol1.Width = 150
        TableStyle1.GridColumnStyles.Add(TextCol1)

        TableStyle1.SelectionBackColor = Color.PaleGreen

        dgOrdenCompra.ReadOnly = True

        ' Existing styles are cleared before adding, so calling this repeatedly replaces the style
        ' instead of adding a second one with the same mapping name.
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.TableStyles.Add(TableStyle1)

    End Sub

    ''' <summary>
    ''' Resets the entry boxes for the next order and puts focus back on the voucher box.
    ''' </summary>
    Public Sub AgregarNuevaOrden()

        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox14.Focus()

    End Sub

    Public Sub AgregarOrdenCompra()

        ' Both the voucher and the order number are required. Each failed check shows a popup,
        ' focuses the empty box and saves nothing.
        If TextBox14.Text = "" Then
            Principal.Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox14.Focus()
            Exit Sub
        End If

        If TextBox15.Text = "" Then
            Principal.Mensaje("Ingrese una Orden de Compra", WinPopup1)
            TextBox15.Focus()
            Exit Sub
        End If

        ' The duplicate check is skipped while editing, so a row being re-saved is not rejected as
        ' a copy of itself.
        If EstadoDetalle3 <> 2 Then

            Dim i As Integer

            For i = 0 To detOrdenCompra.Rows.Count - 1

                ' A duplicate is a row whose voucher and number both match the inputs. The column
                ' names are written in upper case, but the table defined them in mixed case;
                ' DataTable column lookup still finds them because it falls back to a
                ' case-insensitive match.
                If detOrdenCompra.Rows(i).Item("COMPROBANTE") = TextBox14.Text And detOrdenCompra.Rows(i).Item("NUMERO") = TextBox15.Text Then
                    Principal.Mensaje("Esta Orden ya ha sido ingresada", WinPopup1)
                    AgregarNuevaOrden()
                    Exit Sub
                End If

            Next

        End If

        MakeDataSetOrdenCompra()
        MakeDataStyleOrdenCompra()

        ' The style is set before the table is bound to the grid.
        dgOrdenCompra.DataSource = detOrdenCompra
        If detOrdenCompra.Rows.Count > 0 Then
            Dim Fila As Integer
            Fila = detOrdenCompra.Rows.Count - 1
            ' Places the current cell on column 0 of the last row, so the grid scrolls to and
            ' highlights the most recent line.
            Dim c1 As New DataGridCell(Fila, 0)
            dgOrdenCompra.CurrentCell = c1
        Else
            dgOrdenCompra.TableStyles.Clear()
            dgOrdenCompra.DataSource = Nothing
        End If

        CargaDetalle(1)

        AgregarNuevaOrden()

    End Sub

    Private Sub EliminarOrdenCompra()

        ' Linea_3 is non-zero only when a grid line has been selected; otherwise nothing is
        ' deleted and the grid is simply rebound.
        If Linea_3 <> 0 Then

            If MsgBox("¿Desea eliminar esta Orden de Compra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra") = MsgBoxResult.Yes Then

                Dim ds As New DataSet
                Dim num As Integer

                ' The index is taken before Linea_3 is reset to 0, because the reset has to happen
                ' whether the delete succeeds or fails.
                num = Linea_3 - 1
                Linea_3 = 0

                Try
                    ' An index that is out of range ends up here and is reported as having no
                    ' selected line.
                    detOrdenCompra.Rows(num).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                For num = 0 To detOrdenCompra.Rows.Count - 1
                    detOrdenCompra.Rows(num).Item("Lin") = num + 1
                Next

                EstadoDetalle3 = 0

            Else
                ' When the user answers No, the highlighted row is unselected and the table is
                ' left as it was.
                dgOrdenCompra.UnSelect(dgOrdenCompra.CurrentRowIndex)
            End If

        End If

        ' If the table is empty, the styles and the data source are removed so the grid shows no
        ' leftover columns.
        If detOrdenCompra.Rows.Count <> 0 Then
            dgOrdenCompra.DataSource = detOrdenCompra
            Dim Fila As Integer
            Fila = detOrdenCompra.Rows.Count - 1
            Dim c1 As New DataGridCell(Fila, 0)
            dgOrdenCompra.CurrentCell = c1
        Else
            dgOrdenCompra.TableStyles.Clear()
            dgOrdenCompra.DataSource = Nothing
        End If


        AgregarNuevaOrden()

    End Sub

    ''' <summary>
    ''' Linea_3 must already hold a valid 1-based line number. Setting EstadoDetalle3 to 2 makes the
    ''' next AgregarOrdenCompra overwrite this row.
    ''' </summary>
    Private Sub CargarLineaOrdenCompra()

        TextBox14.Tag = detOrdenCompra.Rows(Linea_3 - 1).Item("CodComprobante")
        TextBox15.Tag = detOrdenCompra.Rows(Linea_3 - 1).Item("CodOrdenCompra")
        TextBox14.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Comprobante")
        TextBox15.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Numero")
        TextBox14.Focus()
        EstadoDetalle3 = 2

    End Sub

'Variables GastoCompra

    Sub CargaGastoCompra()

        Dim dt As DataTable

        dt = sentCompras.DsRecorrerGastoCompra((Val(TextBox1.Text)))

        LimpiarGastoCompra()

        Try

            Dim i As Integer

            ' There is no Catch here, so a failing row leaves the loop and the error goes to the
            ' caller, but the Finally block still styles the grid.
            For i = 0 To dt.Rows.Count - 1

                TextBox16.Tag = dt.Rows(i).Item("CODGASTO")
                TextBox16.Text = dt.Rows(i).Item("NUMGASTO")
                TextBox17.Tag = dt.Rows(i).Item("CODMONEDA")
                TextBox17.Text = dt.Rows(i).Item("NUMMONEDA")
                ' Runs once the currency code and text are set, before the three amounts are
                ' written.
                decimalMonedaGasto()
                ' CDec throws if the stored value is DBNull or cannot be converted.
                TxtMoneda18.TextoSQL(CDec(dt.Rows(i).Item("COTIZACION1")))
                TxtMoneda19.TextoSQL(CDec(dt.Rows(i).Item("COTIZACION2")))
                TxtMoneda21.TextoSQL(CDec(dt.Rows(i).Item("IMPORTE")))

                'Cargar Gasto
                MakeDataSetGastoCompra()
                AgregarNuevoGasto()

            Next

        Finally
            MakeDataStyleGastoCompra()

        End Try

    End Sub

    Private Sub MakeTableGastoCompra()

        detGastoCompra = New DataTable("detGastoCompra")
        Dim Linea As New DataColumn("Lin", GetType(System.Int64))
        Dim CodGasto As New DataColumn("CodGasto", GetType(System.Int64))
        Dim Gasto As New DataColumn("Gasto", GetType(System.String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Moneda As New DataColumn("Moneda", GetType(System.String))
        ' The exchange rates and the amount are stored as text, copied from the TxtMoneda boxes.
        ' CargarLineaGastoCompra converts them back to Decimal when a line is edited.
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(System.String))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(System.String))
        Dim Importe As New DataColumn("Importe", GetType(System.String))

        detGastoCompra.Columns.Add(Linea)
        detGastoCompra.Columns.Add(CodGasto)
        detGastoCompra.Columns.Add(Gasto)
        detGastoCompra.Columns.Add(CodMoneda)
        detGastoCompra.Columns.Add(Moneda)
        detGastoCompra.Columns.Add(Cotizacion1)
        detGastoCompra.Columns.Add(Cotizacion2)
        detGastoCompra.Columns.Add(Importe)

    End Sub

    ''' <summary>
    ''' Uses the same pattern as MakeDataSetOrdenCompra, with EstadoDetalle4/Linea_4 as the edit
    ''' state and Rows.Count + 1 as the next line number.
    ''' </summary>
    Private Sub MakeDataSetGastoCompra()

        If EstadoDetalle4 = 2 Then

            detGastoCompra.Rows(Linea_4 - 1).Item("CodGasto") = TextBox16.Tag
            detGastoCompra.Rows(Linea_4 - 1).Item("Gasto") = TextBox16.Text
            detGastoCompra.Rows(Linea_4 - 1).Item("CodMoneda") = TextBox17.Tag
            detGastoCompra.Rows(Linea_4 - 1).Item("Moneda") = TextBox17.Text
            detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion1") = TxtMoneda18.Text
            detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion2") = TxtMoneda19.Text
            detGastoCompra.Rows(Linea_4 - 1).Item("Importe") = TxtMoneda21.Text

            Linea_4 = 0
            EstadoDetalle4 = 0
        Else

            Dim Dr As Data.DataRow
            Dim NroLinea As Integer

            NroLinea = detGastoCompra.Rows.Count + 1

            Dr = detGastoCompra.NewRow
            Dr.Item("Lin") = NroLinea
            detGastoCompra.Rows.Add(Dr)
            detGastoCompra.Rows(NroLinea - 1).Item("CodGasto") = TextBox16.Tag
            detGastoCompra.Rows(NroLinea - 1).Item("Gasto") = TextBox16.Text
            detGastoCompra.Rows(NroLinea - 1).Item("CodMoneda") = TextBox17.Tag
            detGastoCompra.Rows(NroLinea - 1).Item("Moneda") = TextBox17.Text
            detGastoCompra.Rows(NroLinea - 1).Item("Cotizacion1") = TxtMoneda18.Text
            detGastoCompra.Rows(NroLinea - 1).Item("Cotizacion2") = TxtMoneda19.Text
            detGastoCompra.Rows(NroLinea - 1).Item("Importe") = TxtMoneda21.Text

        End If
    End Sub

    Private Sub MakeDataStyleGastoCompra()

        Dim TableStyle1 As New DataGridTableStyle
        TableStyle1.MappingName = "detGastoCompra"
        TableStyle1.AlternatingBackColor = Color.LightGray
        TableStyle1.AllowSorting = False

        Dim TextCol1 As New DataGridTextBoxColumn
        TextCol1.MappingName = "Lin"
        TextCol1.HeaderText = "Línea"
        ' Lin is hidden. The codes and both exchange rates remain in the table but are not shown,
        ' since the grid displays only the columns listed in the style.
        TextCol1.Width = 0
        TableStyle1.GridColumnStyles.Add(TextCol1)

        TextCol1 = New DataGridTextBoxColumn
        TextCol1.MappingName = "Gasto"
        TextCol1.HeaderText = "Gasto"
        TextCol1.Width = 100
        TableStyle1.GridColumnStyles.Add(TextCol1)

        TextCol1 = New DataGridTextBoxColumn
        TextCol1.MappingName = "Moneda"
        TextCol1.HeaderText = "Moneda"
        TextCol1.Width = 100
        TableStyle1.GridColumnStyles.Add(TextCol1)

        TextCol1 = New DataGridTextBoxColumn
        TextCol1.MappingName = "Importe"
        TextCol1.HeaderText = "Importe"
        TextCol1.Width = 100
        TextCol1.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(TextCol1)

        TableStyle1.SelectionBackColor = Color.PaleGreen

        dgGastoCompra.ReadOnly = True

        dgGastoCompra.TableStyles.Clear()
        dgGastoCompra.TableStyles.Add(TableStyle1)

    End Sub

    Public Sub AgregarNuevoGasto()

        TextBox16.Text = ""
        TextBox17.Text = ""
        Label41.Text = ""
        Label45.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda21.Text = ""

        ' The default currency is filled in only when no purchase number is present in TextBox1.
        If TextBox1.Text = "" Then
            MonedaPredeterminadaGasto()
        End If

        TextBox16.Focus()

    End Sub

    Public Sub AgregarGastoCompra()

        If TextBox16.Text = "" Then
            Principal.Mensaje("Ingrese un Gasto", WinPopup1)
            TextBox16.Focus()
            Exit Sub
        End If
        If TextBox17.Text = "" Then
            Principal.Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox17.Focus()
            Exit Sub
        End If
        ' Both exchange rates and the amount must be present and non-zero. Val returns 0 for text
        ' it cannot read, so such input is rejected with the zero message.
        If TxtMoneda18.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda18.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda18.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda18.Focus()
            Exit Sub
        End If
        If TxtMoneda19.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda19.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda19.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda19.Focus()
            Exit Sub
        End If
        If TxtMoneda21.Text = "" Then
            Principal.Mensaje("Ingrese un Importe", WinPopup1)
            TxtMoneda21.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda21.Text) = 0 Then
            Principal.Mensaje("El Importe no puede ser 0", WinPopup1)
            TxtMoneda21.Focus()
            Exit Sub
        End If

        If EstadoDetalle4 <> 2 Then

            Dim i As Integer

            For i = 0 To detGastoCompra.Rows.Count - 1

                ' Duplicates are matched on the expense text alone, so the same expense in another
                ' currency is also rejected.
                If detGastoCompra.Rows(i).Item("GASTO") = TextBox16.Text Then
                    Principal.Mensaje("Este Gasto ya ha sido ingresado", WinPopup1)
                    AgregarNuevoGasto()
                    Exit Sub
                End If

            Next

        End If

        MakeDataSetGastoCompra()
        MakeDataStyleGastoCompra()

        dgGastoCompra.DataSource = detGastoCompra
        If detGastoCompra.Rows.Count > 0 Then
            Dim Fila As Integer
            Fila = detGastoCompra.Rows.Count - 1
            Dim c1 As New DataGridCell(Fila, 0)
            dgGastoCompra.CurrentCell = c1
        Else
            dgGastoCompra.TableStyles.Clear()
            dgGastoCompra.DataSource = Nothing
        End If

        AgregarNuevoGasto()

    End Sub

    Private Sub EliminarGastoCompra()

        If Linea_4 <> 0 Then

            If MsgBox("¿Desea eliminar este Gasto?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra") = MsgBoxResult.Yes Then

                ' Uses the same delete-and-renumber flow as EliminarOrdenCompra, with Linea_4 as
                ' the selected 1-based line.
                Dim ds As New DataSet
                Dim num As Integer

                num = Linea_4 - 1
                Linea_4 = 0

                Try
                    detGastoCompra.Rows(num).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                For num = 0 To detGastoCompra.Rows.Count - 1
                    detGastoCompra.Rows(num).Item("Lin") = num + 1
                Next

                EstadoDetalle4 = 0

            Else
                dgGastoCompra.UnSelect(dgGastoCompra.CurrentRowIndex)
            End If

        End If

        If detGastoCompra.Rows.Count <> 0 Then
            dgGastoCompra.DataSource = detGastoCompra
            Dim Fila As Integer
            Fila = detGastoCompra.Rows.Count - 1
            Dim c1 As New DataGridCell(Fila, 0)
            dgGastoCompra.CurrentCell = c1
        Else
            dgGastoCompra.TableStyles.Clear()
            dgGastoCompra.DataSource = Nothing
        End If

        AgregarNuevoGasto()

    End Sub

    Private Sub CargarLineaGastoCompra()

        TextBox16.Tag = detGastoCompra.Rows(Linea_4 - 1).Item("CodGasto")
        TextBox16.Text = detGastoCompra.Rows(Linea_4 - 1).Item("Gasto")
        ' The descriptions are looked up by code for the current company, instead of being read
        ' from the table, which stores no description.
        Label41.Text = Principal.funcion.Descripcion_Tabla("DESGASTO", "GASTOCOMPRA", "CODGASTO", TextBox16.Tag, Principal.EmpCodigo)
        TextBox17.Tag = detGastoCompra.Rows(Linea_4 - 1).Item("CodMoneda")
        TextBox17.Text = detGastoCompra.Rows(Linea_4 - 1).Item("Moneda")
        Label45.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox17.Tag, Principal.EmpCodigo)
        Dim Cot1 As Decimal
        ' The stored exchange-rate text is converted implicitly to Decimal, which throws if the
        ' text is not numeric.
        Cot1 = detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion1")
        Dim Cot2 As Decimal
        Cot2 = detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion2")
        Dim Imp As Decimal
        Imp = detGastoCompra.Rows(Linea_4 - 1).Item("Importe")
        TxtMoneda18.TextoSQL(Cot1)
        TxtMoneda19.TextoSQL(Cot2)
        TxtMoneda21.TextoSQL(Imp)
        TextBox16.Focus()
        ' Setting the edit state to 2 makes the next AgregarGastoCompra overwrite this line and
        ' skip the duplicate check.
        EstadoDetalle4 = 2

    End Sub

    'Variables PorcentajePrecio
    Public Sub CargaPorcentajePrecio()

        Dim dtPorcentajePrecio As DataTable
        ' CLng rounds the Double from Val to a whole number before the query is called.
        dtPorcentajePrecio = sentCompras.DsRecorrerPorcentajePrecio(CLng(Val(TextBox1.Text)))

        LimpiarPorcentajePrecio()

        Try

            Dim i As Integer

            For i = 0 To dtPorcentajePrecio.Rows.Count - 1
                TextBox18.Tag = dtPorcentajePrecio.Rows(i).Item("CODTIPOCLIENTE")
                TextBox18.Text = dtPorcentajePrecio.Rows(i).Item("NUMTIPOCLIENTE")
                ' The client-type description is taken from the loaded row itself, not from a
                ' separate lookup.
                Label48.Text = CStr(dtPorcentajePrecio.Rows(i).Item("DESTIPOCLIENTE"))
                TxtMoneda22.TextoSQL(CDec(dtPorcentajePrecio.Rows(i).Item("PORCENTAJE")))
                MakeDataSetPorcentajePrecio()
                AgregarNuevoPorcentaje()
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Styles the grid whether the load finished or stopped at the exception reported
            ' above.
            MakeDataStylePorcentajePrecio()

        End Try

    End Sub

End Class
End Namespace
