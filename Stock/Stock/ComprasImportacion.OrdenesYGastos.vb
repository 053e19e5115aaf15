' Keeps three detail lists for an import purchase form: linked purchase orders, expense lines and
' percentages per client type. Each list is a DataTable created by its MakeTable routine, added
' once to its own DataSet, then either appended to or overwritten by its MakeDataSet routine. The
' choice rests on two shared fields per list: Linea_3/4/5 holds the selected 1-based line and
' EstadoDetalle3/4/5 equals 2 while a loaded line is being edited. Validated handlers check typed
' codes against lookup tables, key-press handlers filter characters, and the Agregar routines
' validate input, store the row, restyle and rebind the grid, then clear the inputs. Option
' Compare Text makes string comparisons here, such as the duplicate expense check, ignore letter
' case.
Option Compare Text

Imports BD.Datos
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports System.Net.Mail

Namespace stock
Partial Public Class ComprasImportacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any character not found in Principal.StringCadena has its code forced to 0 and is swallowed
    ''' through e.Handled. Enter moves focus to pbActualizarGasto only when carriage return is
    ''' itself among the allowed characters, because that check sits inside the Else branch.
    ''' </summary>
    Private Sub TxtMoneda21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda21.KeyPress
        Dim Car As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent, and CompareMethod.Text makes the search
        ' ignore letter case.
        If InStr(Principal.StringCadena, Chr(Car), CompareMethod.Text) = 0 Then
            Car = 0
        Else
            If Car = 13 Then
                pbActualizarGasto.Focus()
            End If
        End If
        If Car = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as the expense amount box, but Enter sends focus to
    ''' pbActualizarPorcentaje.
    ''' </summary>
    Private Sub TxtMoneda22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda22.KeyPress
        Dim Car As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Car), CompareMethod.Text) = 0 Then
            Car = 0
        Else
            If Car = 13 Then
                pbActualizarPorcentaje.Focus()
            End If
        End If
        If Car = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox14.Validated
        ' A new Label that is never added to the form is passed where other handlers pass a
        ' visible label, so any description written to it is not displayed.
        Dim LabelLinea As New System.Windows.Forms.Label
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptarOrden, TextBox14, LabelLinea, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox15.Validated
        Dim LabelLinea As New System.Windows.Forms.Label
        ' The table argument carries its own WHERE filter built from the provider Tag, the
        ' comprobante Tag, the typed number and the company, and it ends with the SQL line-comment
        ' marker. Val turns an empty or non-numeric Tag into 0, so the provider and comprobante
        ' should be validated before this box.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptarOrden, TextBox15, LabelLinea, "CODORDENCOMPRA", "ORDENCOMPRA WHERE CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox14.Tag) & " AND NUMORDENCOMPRA = " & Val(TextBox15.Text) & " AND CODEMPRESA = " & EmpCodigo & " --", "FECHAORDEN", "NUMORDENCOMPRA", EmpCodigo))
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox16.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptarGasto, TextBox16, Label41, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", EmpCodigo))
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox17.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptarGasto, TextBox17, Label45, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' An empty currency code falls back to the default expense currency. Otherwise the decimal
        ' and quote routines run in this order to refresh the quote fields for the chosen
        ' currency.
        If TextBox17.Text = "" Then
            MonedaPredeterminadaGasto()
        Else
            DecimalCotizacion()
            decimalMonedaGasto()
            MonedaCotizacionGasto()
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox18.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptarPorcentaje, TextBox18, Label48, "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", EmpCodigo))
    End Sub

    ''''' Orden Compra ''''''''
    Private Function MakeTableOrdenCompra()
        ' Replaces any earlier table reference with a fresh empty table. It has to run before
        ' MakeDataSetOrdenCompra, which only adds the table to the DataSet when no table with this
        ' name is there yet.
        detOrdenCompra = New DataTable("detOrdenCompra")

        Dim colLin As New DataColumn("Lin", GetType(Int64))
        Dim colCodOrdenCompra As New DataColumn("CodOrdenCompra", GetType(Int64))
        Dim colCodComprobante As New DataColumn("CodComprobante", GetType(Int64))
        Dim colComprobante As New DataColumn("Comprobante", GetType(String))
        Dim colNumero As New DataColumn("Numero", GetType(Int64))
        '
        ' Add the columns to the table.
        detOrdenCompra.Columns.Add(colLin)
        detOrdenCompra.Columns.Add(colCodOrdenCompra)
        detOrdenCompra.Columns.Add(colCodComprobante)
        detOrdenCompra.Columns.Add(colComprobante)
        detOrdenCompra.Columns.Add(colNumero)
    End Function
    Private Function MakeDataSetOrdenCompra()
        ' A DataSet rejects a second table with the same name, so the table is added only on first
        ' use.
        If myDataSet3.Tables.Contains("detOrdenCompra") = False Then
            myDataSet3.Tables.Add(detOrdenCompra)
        End If

        ' Edit mode: the line loaded by CargarLineaOrdenCompra is overwritten in place at index
        ' Linea_3 - 1. Both fields are then reset so the next call appends.
        If EstadoDetalle3 = 2 Then
            detOrdenCompra.Rows(Linea_3 - 1).Item("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(Linea_3 - 1).Item("CodOrdenCompra") = TextBox15.Tag
            detOrdenCompra.Rows(Linea_3 - 1).Item("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(Linea_3 - 1).Item("Numero") = TextBox15.Text
            Linea_3 = 0
            EstadoDetalle3 = 0
        Else
            Dim UltimoCodigo As Integer
            Dim myDataRow As DataRow

            ' A new line number is Count + 1, and its index is that number minus 1. For example,
            ' with 2 rows the new row gets Lin 3 and is written at index 2. This depends on Lin
            ' always matching row position, which EliminarOrdenCompra keeps by renumbering.
            UltimoCodigo = detOrdenCompra.Rows.Count + 1
            myDataRow = detOrdenCompra.NewRow()
            myDataRow("Lin") = UltimoCodigo
            detOrdenCompra.Rows.Add(myDataRow)
            detOrdenCompra.Rows(UltimoCodigo - 1).Item("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(UltimoCodigo - 1).Item("CodOrdenCompra") = TextBox15.Tag
            detOrdenCompra.Rows(UltimoCodigo - 1).Item("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(UltimoCodigo - 1).Item("Numero") = TextBox15.Text
        End If
    End Function
    Private Function MakeDataStyleOrdenCompra()
        Dim TableStyle As DataGridTableStyle
        TableStyle = New DataGridTableStyle

        ' The style applies only when MappingName equals the bound table's name.
        TableStyle.MappingName = "detOrdenCompra"

        TableStyle.AlternatingBackColor = Color.LightGray


        Dim ColumnStyle As DataGridTextBoxColumn
        ColumnStyle = New DataGridTextBoxColumn

        ColumnStyle.MappingName = "Lin"
        ColumnStyle.HeaderText = "Línea"
        ' Width 0 hides the line number while keeping it mapped.
        ColumnStyle.Width = 0
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Comprobante"
        ColumnStyle.HeaderText = "Comprobante"
        ColumnStyle.Width = 100
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Numero"
        ColumnStyle.HeaderText = "Número"
        ColumnStyle.Width = 100
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        TableStyle.SelectionBackColor = Color.PaleGreen

        dgOrdenCompra.ReadOnly = True
        ' Styles are rebuilt on every add, so the old ones are cleared first instead of piling up.
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.TableStyles.Add(TableStyle)
    End Function
    Sub AgregarNuevaOrden()
        TextBox14.Text = ""
        TextBox15.Text = ""

        TextBox14.Focus()
    End Sub
    ''' <summary>
    ''' The provider is checked first because the order-number lookup filters on the provider Tag.
    ''' </summary>
    Sub AgregarOrdenCompra()
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Proveedor")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox14.Text = "" Then
            Mensaje("Ingrese un tipo de Comprobante")
            TextBox14.Focus()
            Exit Sub
        End If
        If TextBox15.Text = "" Then
            Mensaje("Ingrese una Orden de Compra")
            TextBox15.Focus()
            Exit Sub
        End If
        MakeDataSetOrdenCompra()
        MakeDataStyleOrdenCompra()
        dgOrdenCompra.DataSource = myDataSet3.Tables("detOrdenCompra")
        ' Puts the cursor on the newest row. For example, after the third order is added the
        ' current cell becomes row 2.
        Dim CurrRow3 As Integer = detOrdenCompra.Rows.Count - 1
        Dim currentcell As New DataGridCell(CurrRow3, 0)
        dgOrdenCompra.CurrentCell = currentcell

        AgregarNuevaOrden()
        CargaDetalle(1)
    End Sub
    Private Sub EliminarOrdenCompra()
        ' Does nothing until a grid line has been selected, which makes Linea_3 non-zero.
        If Linea_3 <> 0 Then
            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "Desea eliminar esta Orden de Compra?"
            frmMsg.ShowDialog()

            If frmMsg.DialogResult = DialogResult.Yes Then
                Dim Lin As Integer
                Dim Ds As New Data.DataSet
                Lin = Linea_3 - 1
                Linea_3 = 0

                Try
                    ' An index that is out of range is caught here and reported as "select a
                    ' line".
                    detOrdenCompra.Rows(Lin).Delete()

                Catch ex As Exception
                    Mensaje("Seleccione una Linea!")
                End Try

                For Lin = 0 To detOrdenCompra.Rows.Count - 1
                    detOrdenCompra.Rows(Lin).Item("Lin") = Lin + 1
                Next

                EstadoDetalle3 = 0
            Else
                ' If the user answers No, the row is only deselected in the grid.
                dgOrdenCompra.UnSelect(dgOrdenCompra.CurrentRowIndex)
            End If

            frmMsg.Dispose()
        End If

        ' Runs whether or not a deletion happened. With no rows left, the styles are cleared and
        ' the grid is unbound.
        If detOrdenCompra.Rows.Count <> 0 Then ' Si todavia tengo filas, actualizo el grid

            dgOrdenCompra.DataSource = myDataSet3.Tables("detOrdenCompra")
            Dim CurrRow As Integer = detOrdenCompra.Rows.Count - 1
            Dim CurrentCell As New DataGridCell(CurrRow, 0)
            dgOrdenCompra.CurrentCell = CurrentCell
        Else
            dgOrdenCompra.TableStyles.Clear()
            dgOrdenCompra.DataSource = Nothing
        End If

        AgregarNuevaOrden()
    End Sub
    Private Sub CargarLineaOrdenCompra()
        ' Copies the stored codes back into the Tags and the display texts into the boxes, so a
        ' later save writes the same values back.
        TextBox14.Tag = detOrdenCompra.Rows(Linea_3 - 1).Item("CodComprobante")
        TextBox15.Tag = detOrdenCompra.Rows(Linea_3 - 1).Item("CodOrdenCompra")
        TextBox14.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Comprobante")
        TextBox15.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Numero")

        TextBox14.Focus()

        ' Switches the next MakeDataSetOrdenCompra call into overwrite mode for line Linea_3.
        EstadoDetalle3 = 2
    End Sub

    ' Gasto Compra
    Private Function MakeTableGastoCompra()
        ' The quote and amount columns are strings that hold the text as typed.
        ' CargarLineaGastoCompra converts them back to Decimal when a line is reloaded.
        detGastoCompra = New DataTable("detGastoCompra")

        Dim colLin As New DataColumn("Lin", GetType(Int64))
        Dim colCodGasto As New DataColumn("CodGasto", GetType(Int64))
        Dim colGasto As New DataColumn("Gasto", GetType(String))
        Dim colCodMoneda As New DataColumn("CodMoneda", GetType(Int64))
        Dim colMoneda As New DataColumn("Moneda", GetType(String))
        Dim colCotizacion1 As New DataColumn("Cotizacion1", GetType(String))
        Dim colCotizacion2 As New DataColumn("Cotizacion2", GetType(String))
        Dim colImporte As New DataColumn("Importe", GetType(String))
        '
        ' Add the columns to the table.
        detGastoCompra.Columns.Add(colLin)
        detGastoCompra.Columns.Add(colCodGasto)
        detGastoCompra.Columns.Add(colGasto)
        detGastoCompra.Columns.Add(colCodMoneda)
        detGastoCompra.Columns.Add(colMoneda)
        detGastoCompra.Columns.Add(colCotizacion1)
        detGastoCompra.Columns.Add(colCotizacion2)
        detGastoCompra.Columns.Add(colImporte)
    End Function
    Private Function MakeDataSetGastoCompra()
        If myDataSet4.Tables.Contains("detGastoCompra") = False Then
            myDataSet4.Tables.Add(detGastoCompra)
        End If

        ' Overwrites the line being edited at index Linea_4 - 1, then leaves edit mode.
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
            Dim UltimoCodigo As Integer
            Dim myDataRow As DataRow

            ' Appends with Lin = Count + 1, following the same position rule as the purchase
            ' orders.
            UltimoCodigo = detGastoCompra.Rows.Count + 1
            myDataRow = detGastoCompra.NewRow()
            myDataRow("Lin") = UltimoCodigo
            detGastoCompra.Rows.Add(myDataRow)
            detGastoCompra.Rows(UltimoCodigo - 1).Item("CodGasto") = TextBox16.Tag
            detGastoCompra.Rows(UltimoCodigo - 1).Item("Gasto") = TextBox16.Text
            detGastoCompra.Rows(UltimoCodigo - 1).Item("CodMoneda") = TextBox17.Tag
            detGastoCompra.Rows(UltimoCodigo - 1).Item("Moneda") = TextBox17.Text
            detGastoCompra.Rows(UltimoCodigo - 1).Item("Cotizacion1") = TxtMoneda18.Text
            detGastoCompra.Rows(UltimoCodigo - 1).Item("Cotizacion2") = TxtMoneda19.Text
            detGastoCompra.Rows(UltimoCodigo - 1).Item("Importe") = TxtMoneda21.Text
        End If
        ' Totals are recomputed after both the edit path and the append path.
        MakeTotalesGastos()
    End Function
    ''' <summary>
    ''' The currency code and the second quote stay in the table but get no grid column.
    ''' </summary>
    Private Function MakeDataStyleGastoCompra()
        Dim TableStyle As DataGridTableStyle
        TableStyle = New DataGridTableStyle

        TableStyle.MappingName = "detGastoCompra"

        TableStyle.AlternatingBackColor = Color.LightGray


        Dim ColumnStyle As DataGridTextBoxColumn
        ColumnStyle = New DataGridTextBoxColumn

        ColumnStyle.MappingName = "Lin"
        ColumnStyle.HeaderText = "Línea"
        ColumnStyle.Width = 0
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Gasto"
        ColumnStyle.HeaderText = "Gasto"
        ColumnStyle.Width = 50
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Moneda"
        ColumnStyle.HeaderText = "Moneda"
        ColumnStyle.Width = 60
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Cotizacion1"
        ColumnStyle.HeaderText = "Cotizacion"
        ColumnStyle.Width = 60
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Importe"
        ColumnStyle.HeaderText = "Importe"
        ColumnStyle.Width = 60
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        TableStyle.SelectionBackColor = Color.PaleGreen

        dgGastoCompra.ReadOnly = True
        dgGastoCompra.TableStyles.Clear()
        dgGastoCompra.TableStyles.Add(TableStyle)
    End Function
    Sub AgregarNuevoGasto()
        TextBox16.Text = ""
        TextBox17.Text = ""
        Label41.Text = ""
        Label45.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda21.Text = ""

        ' Once the fields are cleared, the default expense currency is filled in again.
        MonedaPredeterminadaGasto()

        TextBox16.Focus()
    End Sub
    Sub AgregarGastoCompra()
        Dim Lin As Integer
        If TextBox16.Text = "" Then
            Mensaje("Ingrese un tipo de Gasto")
            TextBox16.Focus()
            Exit Sub
        End If
        If TextBox17.Text = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox17.Focus()
            Exit Sub
        End If
        If TxtMoneda18.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda18.Focus()
            Exit Sub
        End If

        ' Val reads only a leading number, so text with no leading digits counts as 0 and is
        ' rejected along with a real zero.
        If Val(TxtMoneda18.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda18.Focus()
            Exit Sub
        End If

        If TxtMoneda19.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda19.Focus()
            Exit Sub
        End If

        If Val(TxtMoneda19.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda19.Focus()
            Exit Sub
        End If

        If TxtMoneda21.Text = "" Then
            Mensaje("Ingrese un Importe")
            TxtMoneda21.Focus()
            Exit Sub
        End If

        If Val(TxtMoneda21.Text) = 0 Then
            Mensaje("El Importe no puede ser 0")
            TxtMoneda21.Focus()
            Exit Sub
        End If

        ' Edit mode skips the duplicate check so a reloaded line can be saved under its own
        ' expense code. With Option Compare Text the match ignores case, and a duplicate clears
        ' the whole entry.
        If EstadoDetalle4 <> 2 Then
            For Lin = 0 To detGastoCompra.Rows.Count - 1
                If detGastoCompra.Rows(Lin).Item("GASTO") = TextBox16.Text Then
                    Mensaje("Este tipo de Gasto ya ha sido ingresado")
                    AgregarNuevoGasto()
                    Exit Sub
                End If
            Next
        End If

        MakeDataSetGastoCompra()
        MakeDataStyleGastoCompra()
        dgGastoCompra.DataSource = myDataSet4.Tables("detGastoCompra")
        Dim CurrRow As Integer = detGastoCompra.Rows.Count - 1
        Dim currentcell As New DataGridCell(CurrRow, 0)
        dgGastoCompra.CurrentCell = currentcell

        AgregarNuevoGasto()
    End Sub
    Private Sub EliminarGastoCompra()
        ' Follows the same flow as EliminarOrdenCompra, with the expense totals recomputed after
        ' renumbering.
        If Linea_4 <> 0 Then
            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "Desea eliminar este Gasto?"
            frmMsg.ShowDialog()

            If frmMsg.DialogResult = DialogResult.Yes Then
                Dim Lin As Integer
                Dim Ds As New Data.DataSet
                Lin = Linea_4 - 1
                Linea_4 = 0

                Try
                    detGastoCompra.Rows(Lin).Delete()

                Catch ex As Exception
                    Mensaje("Seleccione una Linea!")
                End Try

                For Lin = 0 To detGastoCompra.Rows.Count - 1
                    detGastoCompra.Rows(Lin).Item("Lin") = Lin + 1
                Next
                MakeTotalesGastos()

                EstadoDetalle4 = 0
            Else
                dgGastoCompra.UnSelect(dgGastoCompra.CurrentRowIndex)
            End If

            frmMsg.Dispose()
        End If

        ' After a deletion or a cancel, the grid is rebound to the last row, or cleared if the
        ' table is empty.
        If detGastoCompra.Rows.Count <> 0 Then ' Si todavia tengo filas, actualizo el grid

            dgGastoCompra.DataSource = myDataSet4.Tables("detGastoCompra")
            Dim CurrRow As Integer = detGastoCompra.Rows.Count - 1
            Dim CurrentCell As New DataGridCell(CurrRow, 0)
            dgGastoCompra.CurrentCell = CurrentCell
        Else
            dgGastoCompra.TableStyles.Clear()
            dgGastoCompra.DataSource = Nothing
        End If

        AgregarNuevoGasto()
    End Sub
    Private Sub CargarLineaGastoCompra()
        ' The stored quote and amount strings are converted to Decimal on assignment and then
        ' handed back to the boxes through TextoSQL.
        Dim Cotizacion1, Cotizacion2, Cantidad As Decimal

        TextBox16.Tag = detGastoCompra.Rows(Linea_4 - 1).Item("CodGasto")
        TextBox16.Text = detGastoCompra.Rows(Linea_4 - 1).Item("Gasto")
        ' Descriptions are not stored in the table, so they are looked up again from the code in
        ' the Tag.
        Label41.Text = sentFuncion.Descripcion_Tabla("DESTIPOGASTODET", "TIPOGASTODET", "CODTIPOGASTODET", TextBox16.Tag, EmpCodigo, True)

        TextBox17.Tag = detGastoCompra.Rows(Linea_4 - 1).Item("CodMoneda")
        TextBox17.Text = detGastoCompra.Rows(Linea_4 - 1).Item("Moneda")
        Label45.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox17.Tag, EmpCodigo, True)
        Cotizacion1 = detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion1")
        Cotizacion2 = detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion2")
        Cantidad = detGastoCompra.Rows(Linea_4 - 1).Item("Importe")

        TxtMoneda18.TextoSQL(CStr(Cotizacion1))
        TxtMoneda19.TextoSQL(CStr(Cotizacion2))
        TxtMoneda21.TextoSQL(CStr(Cantidad))

        TextBox16.Focus()

        ' Marks the line as being edited so the next MakeDataSetGastoCompra overwrites line
        ' Linea_4.
        EstadoDetalle4 = 2
    End Sub
    ' Porcentaje Precio
    Private Function MakeTablePorcentajePrecio()
        ' Stores the client-type code, its typed text and the description shown in Label48, so the
        ' grid can show the description without a lookup.
        detPorcentajePrecio = New DataTable("detPorcentajePrecio")

        Dim colLin As New DataColumn("Lin", GetType(Int64))
        Dim colCodTipoCliente As New DataColumn("CodTipoCliente", GetType(Int64))
        Dim colTipoCliente As New DataColumn("TipoCliente", GetType(String))
        Dim colDesTipoCliente As New DataColumn("DesTipoCliente", GetType(String))
        Dim colPorcentaje As New DataColumn("Porcentaje", GetType(String))
        '
        ' Add the columns to the table.
        detPorcentajePrecio.Columns.Add(colLin)
        detPorcentajePrecio.Columns.Add(colCodTipoCliente)
        detPorcentajePrecio.Columns.Add(colTipoCliente)
        detPorcentajePrecio.Columns.Add(colDesTipoCliente)
        detPorcentajePrecio.Columns.Add(colPorcentaje)
    End Function
    Private Function MakeDataSetPorcentajePrecio()
        If myDataSet5.Tables.Contains("detPorcentajePrecio") = False Then
            myDataSet5.Tables.Add(detPorcentajePrecio)
        End If

        ' Edit mode overwrites line Linea_5 - 1 and then resets both fields. Unlike expenses, no
        ' totals are recomputed.
        If EstadoDetalle5 = 2 Then
            detPorcentajePrecio.Rows(Linea_5 - 1).Item("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(Linea_5 - 1).Item("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(Linea_5 - 1).Item("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(Linea_5 - 1).Item("Porcentaje") = TxtMoneda22.Text

            Linea_5 = 0
            EstadoDetalle5 = 0
        Else
            Dim UltimoCodigo As Integer
            Dim myDataRow As DataRow

            UltimoCodigo = detPorcentajePrecio.Rows.Count + 1
            myDataRow = detPorcentajePrecio.NewRow()
            myDataRow("Lin") = UltimoCodigo
            detPorcentajePrecio.Rows.Add(myDataRow)
            detPorcentajePrecio.Rows(UltimoCodigo - 1).Item("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(UltimoCodigo - 1).Item("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(UltimoCodigo - 1).Item("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(UltimoCodigo - 1).Item("Porcentaje") = TxtMoneda22.Text
        End If
    End Function
    ''' <summary>
    ''' Only the client-type description and the percentage are visible; the line number has width
    ''' 0.
    ''' </summary>
    Private Function MakeDataStylePorcentajePrecio()
        Dim TableStyle As DataGridTableStyle
        TableStyle = New DataGridTableStyle

        TableStyle.MappingName = "detPorcentajePrecio"

        TableStyle.AlternatingBackColor = Color.LightGray


        Dim ColumnStyle As DataGridTextBoxColumn
        ColumnStyle = New DataGridTextBoxColumn

        ColumnStyle.MappingName = "Lin"
        ColumnStyle.HeaderText = "Línea"
        ColumnStyle.Width = 0
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "DesTipoCliente"
        ColumnStyle.HeaderText = "Tipo de Cliente"
        ColumnStyle.Width = 180
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Porcentaje"
        ColumnStyle.HeaderText = "Porcentaje"
        ColumnStyle.Width = 80
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        TableStyle.SelectionBackColor = Color.PaleGreen

        dgPorcentajePrecio.ReadOnly = True
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.TableStyles.Add(TableStyle)
    End Function
    ''' <summary>
    ''' Clears the client type, the percentage and the description label, then returns focus to the
    ''' client type so the next entry can start.
    ''' </summary>
    Sub AgregarNuevoPorcentaje()
        TextBox18.Text = ""
        TxtMoneda22.Text = ""
        Label48.Text = ""

        TextBox18.Focus()
    End Sub

End Class
End Namespace
