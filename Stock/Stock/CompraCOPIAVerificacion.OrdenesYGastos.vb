' Three editable detail grids on the purchase form are kept here: document references (type and
' number), expenses with currency, exchange rates and amount, and a percentage per customer type.
' Each grid uses the same three steps. A MakeTable method creates the DataTable schema. A
' MakeDataSet method adds that table to myDataSet2 on first use, then either appends a row from
' the input boxes or overwrites the selected row. A MakeDataStyle method maps the visible columns
' onto the DataGrid. Linea_3, Linea_4 and Linea_5 hold the selected 1-based line, and an
' EstadoDetalle value of 2 marks edit mode.
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.Office.Interop
Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the company's default currency into the expense inputs. Its description goes to
    ''' Label45, its number to TextBox17.Text and its code to TextBox17.Tag. It then refreshes
    ''' decimals and exchange rates for that currency. On any exception the currency fields are
    ''' blanked, so AgregarGastoCompra will ask for a currency.
    ''' </summary>
    Private Sub MonedaPredeterminadaGasto()
        Try
            Dim dtGasto As New DataSet

            ' The bindings below use the path "Table.column", so the returned DataSet must contain
            ' a table named Table with these three columns.
            dtGasto = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' Existing bindings are cleared first because adding a second binding to an already
            ' bound property throws.
            TextBox17.DataBindings.Clear()

            Label45.DataBindings.Clear()

            Label45.DataBindings.Add(New Binding("Text", dtGasto, "Table.DESMONEDA"))

            TextBox17.DataBindings.Add(New Binding("Text", dtGasto, "Table.NUMMONEDA"))

            TextBox17.DataBindings.Add(New Binding("Tag", dtGasto, "Table.CODMONEDA"))


            codmoneda = TextBox6.Tag
            ' Order matters here. decimalMonedaGasto reads the currency number now in
            ' TextBox17.Text, and MonedaCotizacionGasto reads the code in TextBox17.Tag.
            DecimalCotizacion()
            decimalMonedaGasto()

            MonedaCotizacionGasto()
        Catch ex As Exception
            TextBox17.Tag = 0
            TextBox17.Text = ""
            Label45.Text = ""
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Fetches the buying exchange rates for the expense currency on the date in Fecha1. It copies
    ''' them into TxtMoneda18 and TxtMoneda19 and warns when either one ends up empty.
    ''' </summary>
    Private Sub MonedaCotizacionGasto()
        Try
            Dim dtMonedaCotizacion As New DataSet

            dtMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox17.Tag, Fecha1.FechaCadena)

            TxtMoneda18.DataBindings.Clear()

            TxtMoneda19.DataBindings.Clear()

            ' Binding is used only to copy the first row's values into the boxes. The bindings are
            ' removed right after, so the user can edit the rates freely without writing back to
            ' the DataSet.
            TxtMoneda18.DataBindings.Add(New Binding("Text", dtMonedaCotizacion, "Table.Cotizacion1Compra"))

            TxtMoneda19.DataBindings.Add(New Binding("Text", dtMonedaCotizacion, "Table.Cotizacion2Compra"))


            TxtMoneda18.DataBindings.Clear()

            TxtMoneda19.DataBindings.Clear()


            ' The copied text is passed back through TextoSQL so both rate boxes show the value in
            ' their own format.
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)

            TxtMoneda19.TextoSQL(TxtMoneda19.Text)


        Catch
            TxtMoneda18.Text = ""
            TxtMoneda19.Text = ""
        Finally
            ' Runs after both success and failure. An empty box means there was no rate row for
            ' the date or the lookup threw, so the user is asked to enter one.
            If TxtMoneda18.Text.Length = 0 Or TxtMoneda19.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Sets the decimal places of the expense amount box from the DECIMALES column of the currency
    ''' whose number is in TextBox17.Text. A currency stored with DECIMALES 0 gives whole-number
    ''' amounts. Any other value uses CANDECIMALESIMPORTE.
    ''' </summary>
    Sub decimalMonedaGasto()
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo)
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda21.TxtMonedaDecimales = candecimales
    End Sub

    ''' <summary>
    ''' Creates a new, empty document-reference table and assigns it to detOrdenCompra. It must run
    ''' before MakeDataSetOrdenCompra, which writes into this field. Lin is the 1-based line number
    ''' that the grid selection maps back to a row index.
    ''' </summary>
    Private Function MakeTableOrdenCompra()
        detOrdenCompra = New DataTable("detOrdenCompra")

        Dim Columna As DataColumn
        Dim dtLinea As New DataColumn("Lin", GetType(Long))
        Dim dtCodOrdenCompra As New DataColumn("CodOrdenCompra", GetType(Long))
        Dim dtCodComprobante As New DataColumn("CodComprobante", GetType(Long))
        Dim dtComprobante As New DataColumn("Comprobante", GetType(String))
        Dim dtNumero As New DataColumn("Numero", GetType(Long))

        detOrdenCompra.Columns.Add(dtLinea)
        detOrdenCompra.Columns.Add(dtCodOrdenCompra)
        detOrdenCompra.Columns.Add(dtCodComprobante)
        detOrdenCompra.Columns.Add(dtComprobante)
        detOrdenCompra.Columns.Add(dtNumero)

    End Function

    ''' <summary>
    ''' Writes the input boxes into detOrdenCompra. In edit mode it overwrites line Linea_3, and
    ''' otherwise it appends a new line.
    ''' </summary>
    Private Function MakeDataSetOrdenCompra()
        ' The table is added to myDataSet2 only once, so later calls reuse the same table the grid
        ' is bound to.
        If Not myDataSet2.Tables.Contains("detOrdenCompra") Then
            myDataSet2.Tables.Add(detOrdenCompra)
        End If

        Dim Renglon As Long
        'Si el estado esta en nuevo Linea agrega nueva linea, sino modifica linea seleccionada
        If Me.EstadoDetalle3 = 2 Then

            ' Edit mode turns the 1-based line into a row index. For example, Linea_3 = 3 updates
            ' Rows(2).
            detOrdenCompra.Rows(Me.Linea_3 - 1)("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(Me.Linea_3 - 1)("CodOrdenCompra") = TextBox15.Tag
            detOrdenCompra.Rows(Me.Linea_3 - 1)("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(Me.Linea_3 - 1)("Numero") = TextBox15.Text

            ' Clearing the line and state returns the grid to add mode for the next entry.
            Me.Linea_3 = 0
            Me.EstadoDetalle3 = 0
        Else
            Dim rowItem As DataRow
            Dim intRenglon As Integer

            ' New lines are numbered count + 1. With two rows, the new row gets Lin 3 and lands at
            ' index 2, which the assignments below rely on.
            intRenglon = detOrdenCompra.Rows.Count + 1

            rowItem = detOrdenCompra.NewRow
            rowItem("Lin") = intRenglon

            detOrdenCompra.Rows.Add(rowItem)

            detOrdenCompra.Rows(intRenglon - 1)("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(intRenglon - 1)("CodOrdenCompra") = TextBox15.Tag
            detOrdenCompra.Rows(intRenglon - 1)("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(intRenglon - 1)("Numero") = TextBox15.Text
        End If

    End Function

    ''' <summary>
    ''' Builds the grid style for detOrdenCompra and applies it to dgOrdenCompra.
    ''' </summary>
    Private Function MakeDataStyleOrdenCompra()
        Dim miDataTableStyle As New DataGridTableStyle()
        miDataTableStyle.MappingName = "detOrdenCompra"
        miDataTableStyle.AlternatingBackColor = Color.LightGray

        'Item ID
        Dim ColumnaLin As New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Lin"
        ColumnaLin.HeaderText = "Línea"
        ' A width of 0 hides the line number while keeping it mapped in the style.
        ColumnaLin.Width = 0
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        'Comprobante
        ColumnaLin = New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Comprobante"
        ColumnaLin.HeaderText = "Comprobante"
        ColumnaLin.Width = 100
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        'Numero
        ColumnaLin = New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Numero"
        ColumnaLin.HeaderText = "Número"
        ColumnaLin.Width = 100
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)


        miDataTableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only; edits go through the text boxes via CargarLineaOrdenCompra and
        ' AgregarOrdenCompra.
        dgOrdenCompra.ReadOnly = True
        ' Styles are cleared before adding because the collection cannot hold two styles with the
        ' same MappingName.
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.TableStyles.Add(miDataTableStyle)
    End Function

    ''' <summary>
    ''' Resets the reference inputs for the next entry. Only the Text is cleared; the Tag values
    ''' stay until they are overwritten.
    ''' </summary>
    Sub AgregarNuevaOrden()

        TextBox14.Text = ""
        TextBox15.Text = ""

        TextBox14.Focus()

    End Sub

    ''' <summary>
    ''' Checks the supplier, the document type and the number, in that order, and focuses the first
    ''' empty one. A row is written only when all three are filled.
    ''' </summary>
    Sub AgregarOrdenCompra()
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Proveedor", WinPopup1)
            TextBox2.Focus()
        Else

            If TextBox14.Text = "" Then

                Mensaje("Ingrese un tipo de Comprobante", WinPopup1)
                TextBox14.Focus()

            Else

                If TextBox15.Text = "" Then

                    Mensaje("Ingrese una Orden de Compra", WinPopup1)
                    TextBox15.Focus()

                Else
                    ' The row is written first, then the style is set, then the table is bound, so
                    ' the grid shows the updated data with its column layout.
                    MakeDataSetOrdenCompra()
                    MakeDataStyleOrdenCompra()

                    dgOrdenCompra.DataSource = myDataSet2.Tables("detOrdenCompra")

                    ' The current cell moves to the last row, even after editing an earlier line.
                    Dim lastRow As Integer = detOrdenCompra.Rows.Count - 1

                    Dim myCell As New DataGridCell(lastRow, 0)

                    dgOrdenCompra.CurrentCell = myCell

                    AgregarNuevaOrden()

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected document line after a Yes/No confirmation. It then renumbers the
    ''' remaining lines and rebinds or empties the grid. Nothing is deleted when no line is selected
    ''' (Linea_3 = 0).
    ''' </summary>
    Private Sub EliminarOrdenCompra()

        If Linea_3 <> 0 Then
            Dim vDialog As New frmMensaje
            vDialog.lblMensaje.Text = "Desea eliminar esta Orden de Compra?"

            vDialog.ShowDialog()

            If vDialog.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim i As Integer
                Dim myDs As New DataSet
                Dim lastRow As Integer

                i = Linea_3 - 1

                ' The selection is cleared before the delete, so a failed delete does not leave a
                ' stale line number behind.
                Linea_3 = 0

                Try
                    ' An out-of-range index throws, and the catch turns that into a prompt to
                    ' select a line.
                    detOrdenCompra.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try


                lastRow = detOrdenCompra.Rows.Count - 1

                'Renumero las lineas
                For i = 0 To lastRow
                    detOrdenCompra.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle3 = 0

            Else
                ' On No, the grid row is only unselected and the table is left unchanged.
                dgOrdenCompra.UnSelect(dgOrdenCompra.CurrentRowIndex)
            End If
            vDialog.Dispose()
        End If

        ' Runs whether or not a deletion happened. It reselects the last row, or removes the style
        ' and data source when the table is empty.
        If detOrdenCompra.Rows.Count <> 0 Then
            dgOrdenCompra.DataSource = myDataSet2.Tables("detOrdenCompra")
            Dim lastRow As Integer = detOrdenCompra.Rows.Count - 1
            Dim myCell As New DataGridCell(lastRow, 0)
            dgOrdenCompra.CurrentCell = myCell
        Else ' sino queda ningun registro limpio el control grilla
            dgOrdenCompra.TableStyles.Clear()
            dgOrdenCompra.DataSource = Nothing
        End If
        AgregarNuevaOrden()
    End Sub

    ''' <summary>
    ''' Loads line Linea_3 into the inputs and sets EstadoDetalle3 to 2, so the next
    ''' AgregarOrdenCompra overwrites this row instead of appending. Linea_3 must already hold a
    ''' valid 1-based line.
    ''' </summary>
    Private Sub CargarLineaOrdenCompra()
        TextBox14.Tag = detOrdenCompra.Rows(Linea_3 - 1)("CodComprobante")
        TextBox15.Tag = detOrdenCompra.Rows(Linea_3 - 1)("CodOrdenCompra")
        TextBox14.Text = detOrdenCompra.Rows(Linea_3 - 1)("Comprobante")
        TextBox15.Text = detOrdenCompra.Rows(Linea_3 - 1)("Numero")

        TextBox14.Focus()

        EstadoDetalle3 = 2

    End Sub

    ''' <summary>
    ''' Creates a new, empty expense table and assigns it to detGastoCompra. Rates and amount are
    ''' stored as the text of their input boxes; CargarLineaGastoCompra converts them back to
    ''' Decimal.
    ''' </summary>
    Private Function MakeTableGastoCompra()
        detGastoCompra = New DataTable("detGastoCompra")

        Dim Columna As DataColumn

        Dim dtLinea As New DataColumn("Lin", GetType(Long))
        Dim dtCodGasto As New DataColumn("CodGasto", GetType(Long))
        Dim dtGasto As New DataColumn("Gasto", GetType(String))
        Dim dtCodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim dtMoneda As New DataColumn("Moneda", GetType(String))
        Dim dtCotizacion1 As New DataColumn("Cotizacion1", GetType(String))
        Dim dtCotizacion2 As New DataColumn("Cotizacion2", GetType(String))
        Dim dtImporte As New DataColumn("Importe", GetType(String))

        detGastoCompra.Columns.Add(dtLinea)
        detGastoCompra.Columns.Add(dtCodGasto)
        detGastoCompra.Columns.Add(dtGasto)
        detGastoCompra.Columns.Add(dtCodMoneda)
        detGastoCompra.Columns.Add(dtMoneda)
        detGastoCompra.Columns.Add(dtCotizacion1)
        detGastoCompra.Columns.Add(dtCotizacion2)
        detGastoCompra.Columns.Add(dtImporte)

    End Function

    ''' <summary>
    ''' Writes the expense inputs into detGastoCompra. In edit mode (EstadoDetalle4 = 2) it
    ''' overwrites line Linea_4, and otherwise it appends a line numbered count + 1.
    ''' </summary>
    Private Function MakeDataSetGastoCompra()
        If Not myDataSet2.Tables.Contains("detGastoCompra") Then
            myDataSet2.Tables.Add(detGastoCompra)
        End If

        Dim Renglon As Long
        'Si el estado esta en nuevo Linea agrega nueva linea, sino modifica linea seleccionada
        If Me.EstadoDetalle4 = 2 Then

            detGastoCompra.Rows(Me.Linea_4 - 1)("CodGasto") = TextBox16.Tag
            detGastoCompra.Rows(Me.Linea_4 - 1)("Gasto") = TextBox16.Text
            detGastoCompra.Rows(Me.Linea_4 - 1)("CodMoneda") = TextBox17.Tag
            detGastoCompra.Rows(Me.Linea_4 - 1)("Moneda") = TextBox17.Text
            detGastoCompra.Rows(Me.Linea_4 - 1)("Cotizacion1") = TxtMoneda18.Text
            detGastoCompra.Rows(Me.Linea_4 - 1)("Cotizacion2") = TxtMoneda19.Text
            detGastoCompra.Rows(Me.Linea_4 - 1)("Importe") = TxtMoneda21.Text

            ' Leaving edit mode here means the next save appends again unless a line is reloaded.
            Me.Linea_4 = 0
            Me.EstadoDetalle4 = 0
        Else
            Dim rowItem As DataRow
            Dim intRenglon As Integer

            intRenglon = detGastoCompra.Rows.Count + 1

            rowItem = detGastoCompra.NewRow
            rowItem("Lin") = intRenglon

            detGastoCompra.Rows.Add(rowItem)

            detGastoCompra.Rows(intRenglon - 1)("CodGasto") = TextBox16.Tag
            detGastoCompra.Rows(intRenglon - 1)("Gasto") = TextBox16.Text
            detGastoCompra.Rows(intRenglon - 1)("CodMoneda") = TextBox17.Tag
            detGastoCompra.Rows(intRenglon - 1)("Moneda") = TextBox17.Text
            detGastoCompra.Rows(intRenglon - 1)("Cotizacion1") = TxtMoneda18.Text
            detGastoCompra.Rows(intRenglon - 1)("Cotizacion2") = TxtMoneda19.Text
            detGastoCompra.Rows(intRenglon - 1)("Importe") = TxtMoneda21.Text
        End If

    End Function

    ''' <summary>
    ''' Builds the expense grid style. CodGasto, CodMoneda and Cotizacion2 are kept in the table but
    ''' get no grid column.
    ''' </summary>
    Private Function MakeDataStyleGastoCompra()
        Dim miDataTableStyle As New DataGridTableStyle()
        miDataTableStyle.MappingName = "detGastoCompra"
        miDataTableStyle.AlternatingBackColor = Color.LightGray

        'Item ID
        Dim ColumnaLin As New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Lin"
        ColumnaLin.HeaderText = "Línea"
        ColumnaLin.Width = 0
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        'Gasto
        ColumnaLin = New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Gasto"
        ColumnaLin.HeaderText = "Gasto"
        ColumnaLin.Width = 50
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        'Moneda
        ColumnaLin = New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Moneda"
        ColumnaLin.HeaderText = "Moneda"
        ColumnaLin.Width = 60
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        'Cotizacion 1
        ColumnaLin = New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Cotizacion1"
        ColumnaLin.HeaderText = "Cotizacion"
        ColumnaLin.Width = 60
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        'Importe
        ColumnaLin = New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Importe"
        ColumnaLin.HeaderText = "Importe"
        ColumnaLin.Width = 60
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        miDataTableStyle.SelectionBackColor = Color.PaleGreen
        dgGastoCompra.ReadOnly = True
        dgGastoCompra.TableStyles.Clear()
        dgGastoCompra.TableStyles.Add(miDataTableStyle)
    End Function

    ''' <summary>
    ''' Clears every expense input, then reloads the default currency and its rates. After each save
    ''' or delete, the currency fields are therefore prefilled again, and the missing-rate warning
    ''' may reappear.
    ''' </summary>
    Sub AgregarNuevoGasto()

        TextBox16.Text = ""
        TextBox17.Text = ""
        Label41.Text = ""
        Label45.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda21.Text = ""


        MonedaPredeterminadaGasto()
        TextBox16.Focus()
    End Sub

    ''' <summary>
    ''' Validates the expense entry in a fixed order: type, currency, both rates and amount. It
    ''' stops at the first problem and focuses that box. Only then does it check for a duplicate
    ''' type and save.
    ''' </summary>
    Sub AgregarGastoCompra()
        Dim decCotizacion As Decimal
        If TextBox16.Text = "" Then

            Mensaje("Ingrese un tipo de Gasto", WinPopup1)
            TextBox16.Focus()

        Else

            If TextBox17.Text = "" Then

                Mensaje("Ingrese una Moneda", WinPopup1)
                TextBox17.Focus()

            Else

                If TxtMoneda18.Text = "" Then

                    Mensaje("Ingrese una Cotizacion", WinPopup1)
                    TxtMoneda18.Focus()

                ElseIf Not Decimal.TryParse(TxtMoneda18.Text, decCotizacion) OrElse decCotizacion = 0 Then

                    ' Text that does not parse as a Decimal in the current culture is rejected
                    ' here too, not only a zero value.
                    Mensaje("La cotizacion no puede ser 0", WinPopup1)
                    TxtMoneda18.Focus()

                ElseIf TxtMoneda19.Text = "" Then

                    Mensaje("Ingrese una Cotizacion", WinPopup1)
                    TxtMoneda19.Focus()

                ElseIf Not Decimal.TryParse(TxtMoneda19.Text, decCotizacion) OrElse decCotizacion = 0 Then

                    ' The second rate gets the same check as the first.
                    Mensaje("La cotizacion no puede ser 0", WinPopup1)
                    TxtMoneda19.Focus()

                ElseIf TxtMoneda21.Text = "" Then

                    Mensaje("Ingrese un Importe", WinPopup1)
                    TxtMoneda21.Focus()

                ElseIf Val(TxtMoneda21.Text) = 0 Then

                    ' Val reads only the leading numeric part of the text, so text that does not
                    ' start with a number also counts as 0 and is rejected.
                    Mensaje("El Importe no puede ser 0", WinPopup1)
                    TxtMoneda21.Focus()

                Else
                    Dim r As Integer

                    ' The duplicate check runs only in add mode, so editing a line may keep its
                    ' own expense type.
                    If EstadoDetalle4 <> 2 Then

                        For r = 0 To detGastoCompra.Rows.Count - 1
                            ' Duplicates are matched on the expense text. On a match the inputs
                            ' are reset and the method returns without writing a row. The column
                            ' lookup by name ignores case, so "GASTO" finds the Gasto column.
                            If detGastoCompra.Rows(r)("GASTO") = TextBox16.Text Then
                                Mensaje("Este tipo de Gasto ya ha sido ingresado", WinPopup1)
                                AgregarNuevoGasto()
                                Exit Sub
                            End If
                        Next
                    End If

                    ' Row, style and binding are set in the same order as for the document grid.
                    MakeDataSetGastoCompra()
                    MakeDataStyleGastoCompra()

                    dgGastoCompra.DataSource = myDataSet2.Tables("detGastoCompra")

                    Dim lastRow As Integer = detGastoCompra.Rows.Count - 1

                    Dim myCell As New DataGridCell(lastRow, 0)

                    dgGastoCompra.CurrentCell = myCell

                    AgregarNuevoGasto()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected expense line after confirmation and renumbers Lin as position + 1. It
    ''' then rebinds or empties the grid and finally reloads the default currency for a new entry.
    ''' </summary>
    Private Sub EliminarGastoCompra()

        If Linea_4 <> 0 Then
            Dim vDialog As New frmMensaje
            vDialog.lblMensaje.Text = "Desea eliminar este Gasto?"

            vDialog.ShowDialog()

            If vDialog.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim i As Integer
                Dim myDs As New DataSet
                Dim lastRow As Integer

                ' The 1-based Linea_4 becomes the row index. The selection is cleared before the
                ' delete is tried.
                i = Linea_4 - 1

                Linea_4 = 0

                Try
                    detGastoCompra.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try


                lastRow = detGastoCompra.Rows.Count - 1

                'Renumero las lineas
                For i = 0 To lastRow
                    detGastoCompra.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle4 = 0

            Else
                dgGastoCompra.UnSelect(dgGastoCompra.CurrentRowIndex)
            End If
            vDialog.Dispose()
        End If

        ' An empty table removes both the style and the data source so the grid shows nothing.
        If detGastoCompra.Rows.Count <> 0 Then
            dgGastoCompra.DataSource = myDataSet2.Tables("detGastoCompra")
            Dim lastRow As Integer = detGastoCompra.Rows.Count - 1
            Dim myCell As New DataGridCell(lastRow, 0)
            dgGastoCompra.CurrentCell = myCell
        Else ' sino queda ningun registro limpio el control grilla
            dgGastoCompra.TableStyles.Clear()
            dgGastoCompra.DataSource = Nothing
        End If
        AgregarNuevoGasto()
    End Sub

    ''' <summary>
    ''' Loads line Linea_4 into the expense inputs and sets EstadoDetalle4 to 2, so the next save
    ''' overwrites that row. The expense and currency descriptions are read again from the database
    ''' by code, because the table stores only codes and numbers.
    ''' </summary>
    Private Sub CargarLineaGastoCompra()
        TextBox16.Tag = detGastoCompra.Rows(Linea_4 - 1)("CodGasto")
        TextBox16.Text = detGastoCompra.Rows(Linea_4 - 1)("Gasto")
        Label41.Text = funcion.Descripcion_Tabla("DESGASTO", "GASTOCOMPRA", "CODGASTO", TextBox16.Tag, EmpCodigo)
        TextBox17.Tag = detGastoCompra.Rows(Linea_4 - 1)("CodMoneda")
        TextBox17.Text = detGastoCompra.Rows(Linea_4 - 1)("Moneda")
        Label45.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox17.Tag, EmpCodigo)

        ' The stored strings are converted to Decimal. Validation before saving guarantees they
        ' were non-empty and parsed as nonzero decimals.
        Dim cotizacion1 As Decimal = detGastoCompra.Rows(Linea_4 - 1)("Cotizacion1")
        Dim cotizacion2 As Decimal = detGastoCompra.Rows(Linea_4 - 1)("Cotizacion2")
        Dim importe As Decimal = detGastoCompra.Rows(Linea_4 - 1)("Importe")

        ' TextoSQL receives the Decimal values so each box formats them itself, including the
        ' amount's decimal places.
        TxtMoneda18.TextoSQL(cotizacion1)

        TxtMoneda19.TextoSQL(cotizacion2)

        TxtMoneda21.TextoSQL(importe)

        TextBox16.Focus()

        EstadoDetalle4 = 2

    End Sub

    ''' <summary>
    ''' Creates a new, empty percentage table and assigns it to detPorcentajePrecio. It stores the
    ''' customer-type code, the text typed, the description label and the percentage text.
    ''' </summary>
    Private Function MakeTablePorcentajePrecio()
        detPorcentajePrecio = New DataTable("detPorcentajePrecio")

        Dim Columna As DataColumn

        Dim dtLinea As New DataColumn("Lin", GetType(Long))
        Dim dtCodTipoCliente As New DataColumn("CodTipoCliente", GetType(Long))
        Dim dtTipoCliente As New DataColumn("TipoCliente", GetType(String))
        Dim dtDesTipoCliente As New DataColumn("DesTipoCliente", GetType(String))
        Dim dtPorcentaje As New DataColumn("Porcentaje", GetType(String))

        detPorcentajePrecio.Columns.Add(dtLinea)
        detPorcentajePrecio.Columns.Add(dtCodTipoCliente)
        detPorcentajePrecio.Columns.Add(dtTipoCliente)
        detPorcentajePrecio.Columns.Add(dtDesTipoCliente)
        detPorcentajePrecio.Columns.Add(dtPorcentaje)

    End Function

    ''' <summary>
    ''' Writes the customer-type inputs into detPorcentajePrecio. In edit mode (EstadoDetalle5 = 2)
    ''' it overwrites line Linea_5, and otherwise it appends a line numbered count + 1. The table is
    ''' added to myDataSet2 only once.
    ''' </summary>
    Private Function MakeDataSetPorcentajePrecio()
        If Not myDataSet2.Tables.Contains("detPorcentajePrecio") Then
            myDataSet2.Tables.Add(detPorcentajePrecio)
        End If

        Dim Renglon As Long
        'Si el estado esta en nuevo Linea agrega nueva linea, sino modifica linea seleccionada
        If Me.EstadoDetalle5 = 2 Then

            detPorcentajePrecio.Rows(Me.Linea_5 - 1)("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(Me.Linea_5 - 1)("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(Me.Linea_5 - 1)("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(Me.Linea_5 - 1)("Porcentaje") = TxtMoneda22.Text

            ' Resetting the line and state puts the percentage grid back in add mode.
            Me.Linea_5 = 0
            Me.EstadoDetalle5 = 0
        Else
            Dim rowItem As DataRow
            Dim intRenglon As Integer

            intRenglon = detPorcentajePrecio.Rows.Count + 1

            rowItem = detPorcentajePrecio.NewRow
            rowItem("Lin") = intRenglon

            detPorcentajePrecio.Rows.Add(rowItem)

            detPorcentajePrecio.Rows(intRenglon - 1)("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(intRenglon - 1)("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(intRenglon - 1)("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(intRenglon - 1)("Porcentaje") = TxtMoneda22.Text
        End If

    End Function

    ''' <summary>
    ''' Builds the percentage grid style, which shows only the description and the percentage next
    ''' to the hidden line number.
    ''' </summary>
    Private Function MakeDataStylePorcentajePrecio()
        Dim miDataTableStyle As New DataGridTableStyle()
        miDataTableStyle.MappingName = "detPorcentajePrecio"
        miDataTableStyle.AlternatingBackColor = Color.LightGray

        'Item ID
        Dim ColumnaLin As New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Lin"
        ColumnaLin.HeaderText = "Línea"
        ColumnaLin.Width = 0
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        'Descripcion Tipo Cliente
        ColumnaLin = New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "DesTipoCliente"
        ColumnaLin.HeaderText = "Tipo de Cliente"
        ColumnaLin.Width = 180
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        'Porcentaje
        ColumnaLin = New DataGridTextBoxColumn()
        ColumnaLin.MappingName = "Porcentaje"
        ColumnaLin.HeaderText = "Porcentaje"
        ColumnaLin.Width = 80
        miDataTableStyle.GridColumnStyles.Add(ColumnaLin)

        miDataTableStyle.SelectionBackColor = Color.PaleGreen
        dgPorcentajePrecio.ReadOnly = True
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.TableStyles.Add(miDataTableStyle)
    End Function

    ''' <summary>
    ''' Clears the customer-type and percentage inputs for the next entry. TextBox18.Tag keeps its
    ''' previous code until it is overwritten.
    ''' </summary>
    Sub AgregarNuevoPorcentaje()

        TextBox18.Text = ""
        TxtMoneda22.Text = ""
        Label48.Text = ""

        TextBox18.Focus()

    End Sub



End Class
End Namespace
