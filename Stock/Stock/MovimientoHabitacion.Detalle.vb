' Keeps the detail lines of a room movement in an in-memory DataTable (dtDetalle) and mirrors them
' in the read-only grid dgDetalle, using a row of entry controls as the single place where a line
' is typed, loaded or edited. Lines come in two ways: CargarDetalle replays stored rows through
' the entry controls, and AgregarDetalle adds the one typed by the user; both go through
' MakeDatasetDetalle, then rebind the grid to a sorted copy and recompute the total with Total.
' The form-level fields linea and estadoDetalle carry the selected row between calls:
' dgDetalle_MouseUp sets them, MakeDatasetDetalle and EliminarDetalle use and reset them. The
' header fields are locked once the first line exists and unlocked when the last one is deleted.
' The remaining handlers swap hover images, close auxiliary panels and move focus when grids
' scroll.
Imports LaMarvin.Windows.Forms.ColorPicker
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class MovimientoHabitacion
    Inherits System.Windows.Forms.Form

#Region " Variables privadas "
    ' Variables para el Detalle
    '1->Detalle Repetido
    '2->Modifico Detalle Existente
#End Region

#Region " Procedimientos Privados "

#End Region

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled (edit mode) and recomputes the amounts from the day
    ''' count: TxtMoneda4 gets the current TxtMoneda5 value and TxtMoneda5 becomes days times that
    ''' value, both rounded to CANDECIMALESCANTIDAD decimals; e.g. 3 days with 100 in TxtMoneda5
    ''' gives 100 and 300.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        If cmdGrabar.Enabled Then
            ' Text such as "abc", "0" or "-2" fails this test and falls to the reset branch, which
            ' forces 1 day and zero amounts.
            If IsNumeric(TxtMoneda3.Text) And Val(TxtMoneda3.Text) > 0 Then
                dias = TxtMoneda3.Text
                importe = Me.TxtMoneda5.Text

                Me.TxtMoneda4.TextoSQL(Math.Round(importe, CInt(CANDECIMALESCANTIDAD)))
                Me.TxtMoneda5.TextoSQL(Math.Round(dias * importe, CInt(CANDECIMALESCANTIDAD)))
            Else
                Mensaje("Cantidad de dias no valida. Ingrese al menos 1 día")
                Me.TxtMoneda3.TextoSQL(1)
                Me.TxtMoneda4.TextoSQL(0)
                Me.TxtMoneda5.TextoSQL(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed IVA code against the IVA table through the shared helper, naming the code,
    ''' table, description and number columns, and shows whatever text it returns in the popup; the
    ''' new Label only fills the helper's parameter.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim ACTUALIZAR As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, ACTUALIZAR, "CODIVA", "IVA", "DESIVA", "NUMIVA", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' Rebuilds dtDetalle from the stored lines of the movement whose ID is in TextBox1.Tag, then
    ''' binds the grid and recomputes the total.
    ''' </summary>
    Private Sub CargarDetalle()
        Dim dstDetamovi As New DataTable
        dstDetamovi = sentMovimiento.DsRecorrerDetalle(Val(TextBox1.Tag))
        AgregarNuevoDetalle()

        ' Assumes MakeTableDetalle has already created dtDetalle with its columns.
        dtDetalle.Rows.Clear()
        Try
            Dim f As Integer
            For f = 0 To dstDetamovi.Rows.Count - 1
                ' Each stored row is copied into the same entry controls the user types into, so
                ' it is added by the same MakeDatasetDetalle path and gets the next LIN number.
                TextBox4.Tag = dstDetamovi.Rows(f).Item("CODPRODUCTO")
                TextBox4.Text = dstDetamovi.Rows(f).Item("CODIGOBARRA")
                TextBox5.Text = dstDetamovi.Rows(f).Item("PRODUCTO")

                TextBox7.Tag = dstDetamovi.Rows(f).Item("CODIVA")
                TextBox7.Text = dstDetamovi.Rows(f).Item("IVA")
                ' CDec throws on a null or non-numeric value; the Catch shows the exception, the
                ' remaining rows are skipped, and Finally still binds the rows loaded so far.
                TxtMoneda3.TextoSQL(CDec(dstDetamovi.Rows(f).Item("DIAS")))
                TxtMoneda4.TextoSQL(CDec(dstDetamovi.Rows(f).Item("PRECIOVENTA")))
                TxtMoneda5.TextoSQL(CDec(dstDetamovi.Rows(f).Item("IMPORTE")))
                Me.Fecha2.Text = dstDetamovi.Rows(f).Item("FECHADESDE")
                Me.Fecha3.Text = dstDetamovi.Rows(f).Item("FECHAHASTA")
                TextBox6.Text = dstDetamovi.Rows(f).Item("OBSERVACION")

                TextBox16.Tag = dstDetamovi.Rows(f).Item("CODLISTA")                            'Lista de precio al momento de facturar 
                TextBox16.Text = dstDetamovi.Rows(f).Item("NUMLISTA")                            'Nombre de la Lista de precio al momento de facturar

                ' Appends a row as long as estadoDetalle is not 2; with 2 it would overwrite the
                ' row at linea instead.
                MakeDatasetDetalle()
                ' Clears the controls so no value from this row is left over when the next one is
                ' read.
                AgregarNuevoDetalle()
            Next
        Catch EX As Exception
            MsgBox(EX.ToString)

        Finally
            dstDetamovi.Dispose()
            MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                ' The grid is bound to a sorted copy, not to dtDetalle. Ordering by LIN keeps grid
                ' positions equal to dtDetalle row indexes, and dgDetalle_MouseUp uses the clicked
                ' position as an index into dtDetalle.
                Dim newTable As DataView = dtDetalle.Copy().DefaultView
                newTable.Sort = "LIN"
                If newTable.Count = 0 Then
                    dgDetalle.DataSource = Nothing
                    dgDetalle.TableStyles.Clear()
                Else
                    MakeStyleDetalle()
                    dgDetalle.DataSource = newTable
                    dgDetalle.CurrentRowIndex = 0
                End If
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            AgregarNuevoDetalle()
        End Try
        ' Sits outside the Try, so the total is recomputed even after a load error.
        Total()
    End Sub

    ''' <summary>
    ''' Creates a fresh dtDetalle. Its table name must match the MappingName in MakeStyleDetalle for
    ''' the grid style to apply, and that name survives Copy. Only LIN, CODIGO and CODIVA are
    ''' numeric; amounts and dates are kept as the displayed text, which Total converts back.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()
        Dim colLin As New DataColumn("LIN", Type.GetType("System.Int64"))           'Numero de Fila de Cada Item
        Dim colCodigoProducto As New DataColumn("CODIGO", Type.GetType("System.Int64"))            'ID del Producto
        Dim colCodigoBarra As New DataColumn("NUMERO", Type.GetType("System.String"))            'CODIGO DE BARRA DEL PRODUCTO
        Dim colDescripcionProducto As New DataColumn("DESCRIPCION", Type.GetType("System.String"))        'DESCRIPCION O NOMBRE DEL PRODUCTO
        Dim colDias As New DataColumn("DIAS", Type.GetType("System.String"))
        Dim colPrecio As New DataColumn("PRECIO", Type.GetType("System.String"))         'PRECIO DE CADA PRODUCTO 
        Dim colCodigoIva As New DataColumn("CODIVA", Type.GetType("System.Int64"))        'CODIGO DE IVA
        Dim colIva As New DataColumn("IVA", Type.GetType("System.String"))
        Dim colImporte As New DataColumn("IMPORTE", Type.GetType("System.String"))      'IMPORTE = DIAS * PRECIO

        Dim colFecha1 As New DataColumn("FECHADESDE", Type.GetType("System.String"))
        Dim colFecha2 As New DataColumn("FECHAHASTA", Type.GetType("System.String"))
        Dim colObservacion As New DataColumn("OBSERVACION", Type.GetType("System.String"))

        ' CODTIPOLISTA, TIPOLISTA and PRECIOLISTA carry the price list used for the line; only
        ' TIPOLISTA has a grid column, and it has zero width.
        Dim colCodigoTipoLista As New DataColumn("CODTIPOLISTA", Type.GetType("System.String"))
        Dim colTipoLista As New DataColumn("TIPOLISTA", Type.GetType("System.String"))
        Dim colPrecioLista As New DataColumn("PRECIOLISTA", Type.GetType("System.String"))

        dtDetalle.Columns.Add(colLin)
        dtDetalle.Columns.Add(colCodigoProducto)
        dtDetalle.Columns.Add(colCodigoBarra)
        dtDetalle.Columns.Add(colDescripcionProducto)
        dtDetalle.Columns.Add(colDias)
        dtDetalle.Columns.Add(colPrecio)
        dtDetalle.Columns.Add(colCodigoIva)
        dtDetalle.Columns.Add(colIva)
        dtDetalle.Columns.Add(colImporte)
        dtDetalle.Columns.Add(colFecha1)
        dtDetalle.Columns.Add(colFecha2)
        dtDetalle.Columns.Add(colObservacion)

        dtDetalle.Columns.Add(colCodigoTipoLista)
        dtDetalle.Columns.Add(colTipoLista)
        dtDetalle.Columns.Add(colPrecioLista)

    End Sub

    ''' <summary>
    ''' Writes the entry controls into dtDetalle in one of two modes. When estadoDetalle is 2 it
    ''' overwrites the row at index linea, then resets both fields so the next call appends.
    ''' Otherwise it appends a row numbered count + 1.
    ''' </summary>
    Private Sub MakeDatasetDetalle()
        If estadoDetalle = 2 Then           'Producto existente, se modificara
            dtDetalle.Rows(linea).Item("CODIGO") = TextBox4.Tag
            dtDetalle.Rows(linea).Item("NUMERO") = TextBox4.Text
            dtDetalle.Rows(linea).Item("DESCRIPCION") = TextBox5.Text

            dtDetalle.Rows(linea).Item("DIAS") = TxtMoneda3.Text
            dtDetalle.Rows(linea).Item("PRECIO") = TxtMoneda4.Text
            dtDetalle.Rows(linea).Item("CODIVA") = TextBox7.Tag
            dtDetalle.Rows(linea).Item("IVA") = TextBox7.Text
            dtDetalle.Rows(linea).Item("IMPORTE") = TxtMoneda5.Text

            dtDetalle.Rows(linea).Item("FECHADESDE") = Fecha2.FechaCadena
            dtDetalle.Rows(linea).Item("FECHAHASTA") = Fecha3.FechaCadena
            dtDetalle.Rows(linea).Item("OBSERVACION") = TextBox6.Text

            dtDetalle.Rows(linea).Item("CODTIPOLISTA") = TextBox16.Tag
            dtDetalle.Rows(linea).Item("TIPOLISTA") = TextBox16.Text
            dtDetalle.Rows(linea).Item("PRECIOLISTA") = preciolista

            ' Without this reset, the next new line would overwrite the same row again.
            linea = 0
            estadoDetalle = 0         'Variable que se ponte en 0 porque se agrego o modifico el detalle correctamente
        Else
            ' i is a form-level field that Total also uses as its loop variable. Example: with 3
            ' rows, the new row gets LIN 4 and is filled through Rows(3).
            i = dtDetalle.Rows.Count + 1
            newRow1 = dtDetalle.NewRow()
            newRow1("LIN") = i
            ' The row is added before it is filled, so Rows(i - 1) refers to it.
            dtDetalle.Rows.Add(newRow1)
            dtDetalle.Rows(i - 1).Item("CODIGO") = TextBox4.Tag
            dtDetalle.Rows(i - 1).Item("NUMERO") = TextBox4.Text
            dtDetalle.Rows(i - 1).Item("DESCRIPCION") = TextBox5.Text

            dtDetalle.Rows(i - 1).Item("DIAS") = TxtMoneda3.Text
            dtDetalle.Rows(i - 1).Item("PRECIO") = TxtMoneda4.Text
            dtDetalle.Rows(i - 1).Item("CODIVA") = TextBox7.Tag
            dtDetalle.Rows(i - 1).Item("IVA") = TextBox7.Text
            dtDetalle.Rows(i - 1).Item("IMPORTE") = TxtMoneda5.Text

            dtDetalle.Rows(i - 1).Item("FECHADESDE") = Fecha2.FechaCadena
            dtDetalle.Rows(i - 1).Item("FECHAHASTA") = Fecha3.FechaCadena
            dtDetalle.Rows(i - 1).Item("OBSERVACION") = TextBox6.Text

            dtDetalle.Rows(i - 1).Item("CODTIPOLISTA") = TextBox16.Tag
            dtDetalle.Rows(i - 1).Item("TIPOLISTA") = TextBox16.Text
            ' preciolista is form-level state that this file never sets.
            dtDetalle.Rows(i - 1).Item("PRECIOLISTA") = preciolista

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's table style on every refresh: LIN, room number, a zero-width TIPOLISTA
    ''' column, an unlabeled description, days, price, IVA, amount, both dates and the observation.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        'Data grid table style
        Dim myGridTableStyle As New DataGridTableStyle
        myGridTableStyle.MappingName = "dtDetalle"
        myGridTableStyle.AlternatingBackColor = Color.LightGray
        myGridTableStyle.AllowSorting = True
        'Data grid text box column style 

        Dim cTextCol As System.Windows.Forms.DataGridTextBoxColumn

        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "LIN"
        cTextCol.HeaderText = "Nº"
        cTextCol.Width = 40
        myGridTableStyle.GridColumnStyles.Add(cTextCol)

        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "NUMERO"
        cTextCol.HeaderText = "HABITACION"
        cTextCol.Width = 100
        myGridTableStyle.GridColumnStyles.Add(cTextCol)

        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "TIPOLISTA"
        cTextCol.HeaderText = "TIPO"
        cTextCol.Width = 0
        myGridTableStyle.GridColumnStyles.Add(cTextCol)

        Dim cMultiCol As DataGridTextMultiColumn

        ' DESCRIPCION and OBSERVACION use DataGridTextMultiColumn, and the 30-pixel row height
        ' below gives them room.
        cMultiCol = New DataGridTextMultiColumn
        cMultiCol.MappingName = "DESCRIPCION"
        cMultiCol.HeaderText = ""
        cMultiCol.Width = 200
        myGridTableStyle.GridColumnStyles.Add(cMultiCol)

        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "DIAS"
        cTextCol.HeaderText = "DIAS"
        cTextCol.Width = 80
        myGridTableStyle.GridColumnStyles.Add(cTextCol)

        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "PRECIO"
        cTextCol.HeaderText = "PRECIO"
        cTextCol.Width = 80
        myGridTableStyle.GridColumnStyles.Add(cTextCol)

        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "IVA"
        cTextCol.HeaderText = "IVA"
        cTextCol.Width = 80
        myGridTableStyle.GridColumnStyles.Add(cTextCol)

        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "IMPORTE"
        cTextCol.HeaderText = "IMPORTE"
        cTextCol.Width = 100
        myGridTableStyle.GridColumnStyles.Add(cTextCol)

        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "FECHADESDE"
        cTextCol.HeaderText = "DESDE"
        cTextCol.Width = 100
        myGridTableStyle.GridColumnStyles.Add(cTextCol)


        cTextCol = New DataGridTextBoxColumn
        cTextCol.MappingName = "FECHAHASTA"
        cTextCol.HeaderText = "HASTA"
        cTextCol.Width = 100
        myGridTableStyle.GridColumnStyles.Add(cTextCol)

        cMultiCol = New DataGridTextMultiColumn
        cMultiCol.MappingName = "OBSERVACION"
        cMultiCol.HeaderText = "OBSERVACION"
        cMultiCol.Width = 380
        myGridTableStyle.GridColumnStyles.Add(cMultiCol)

        myGridTableStyle.SelectionBackColor = Color.LightSteelBlue
        myGridTableStyle.PreferredRowHeight = 30

        ' The grid is never edited directly; changes go through the entry controls after a row is
        ' clicked.
        dgDetalle.ReadOnly = True

        ' Clearing first is needed because the style collection does not accept two styles with
        ' the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myGridTableStyle)

    End Sub

    ''' <summary>
    ''' Checks the entry controls, saves them as a new or replaced line, then refreshes the grid,
    ''' total and header lock. A missing room or IVA, or a non-numeric amount, stops it with a
    ''' message and focus on that field. Non-numeric days become 1 and a non-numeric price becomes 0
    ''' without a message.
    ''' </summary>
    Private Sub AgregarDetalle()

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Empleado", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda3.Text) Then
            TxtMoneda3.TextoSQL(1)
        End If

        If Not IsNumeric(TxtMoneda4.Text) Then
            TxtMoneda4.TextoSQL(0)
        End If

        If TextBox7.Text = "" Then
            Mensaje("Ingrese un Iva", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda5.Text) Then
            Mensaje("Ingrese un importe", WinPopup1)
            TxtMoneda5.Focus()
            Exit Sub
        End If

        ' Whether this appends or replaces depends on estadoDetalle, which dgDetalle_MouseUp sets
        ' to 2 when a row is picked.
        MakeDatasetDetalle()

        If dtDetalle.Rows.Count <> 0 Then
            Dim newTable As DataView = dtDetalle.Copy().DefaultView
            newTable.Sort = "LIN"
            If newTable.Count = 0 Then
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
            Else
                MakeStyleDetalle()
                dgDetalle.DataSource = newTable
                dgDetalle.CurrentRowIndex = 0
            End If
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        Total()
        AgregarNuevoDetalle()
        ' Locks the header once a line exists; EliminarDetalle unlocks it when the last line is
        ' deleted.
        BloquearCabecera(True)
    End Sub

    ''' <summary>
    ''' Resets the entry controls. A Tag of 0 in TextBox4 means no line is loaded, which
    ''' EliminarDetalle checks. TextBox6 and the price-list value are not reset here.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()
        TextBox4.Tag = 0
        TextBox4.Text = ""
        TextBox16.Tag = 0
        TextBox16.Text = ""
        TextBox5.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        Fecha2.ResetText()
        Fecha3.ResetText()
        ' Focus goes to the room field in edit mode and to cmdNuevo otherwise.
        If cmdGrabar.Enabled Then
            TextBox4.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Copies the row at index linea (set by dgDetalle_MouseUp) back into the entry controls so it
    ''' can be edited and saved in mode 2. The amounts pass through the form-level fields dias,
    ''' precio and importe.
    ''' </summary>
    Private Sub CargarLineaDetalle(Optional ByVal lineaPedido As Integer = 0)
        TextBox4.Tag = dtDetalle.Rows(linea).Item("CODIGO")
        TextBox4.Text = dtDetalle.Rows(linea).Item("NUMERO")
        TextBox5.Text = dtDetalle.Rows(linea).Item("DESCRIPCION")
        TextBox7.Tag = dtDetalle.Rows(linea).Item("CODIVA")
        TextBox7.Text = dtDetalle.Rows(linea).Item("IVA")

        TextBox16.Tag = dtDetalle.Rows(linea).Item("CODTIPOLISTA")
        TextBox16.Text = dtDetalle.Rows(linea).Item("TIPOLISTA")

        dias = dtDetalle.Rows(linea).Item("DIAS")
        precio = dtDetalle.Rows(linea).Item("PRECIO")
        importe = dtDetalle.Rows(linea).Item("IMPORTE")

        TxtMoneda3.TextoSQL(dias)
        TxtMoneda4.TextoSQL(precio)
        TxtMoneda5.TextoSQL(importe)

        Me.Fecha2.Text = dtDetalle.Rows(linea).Item("FECHADESDE")
        Me.Fecha3.Text = dtDetalle.Rows(linea).Item("FECHAHASTA")
        TextBox6.Text = dtDetalle.Rows(linea).Item("OBSERVACION")

        TextBox4.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the line at index linea after confirmation and renumbers the rest. When no line is
    ''' loaded (TextBox4.Tag is 0) it only deselects the grid row. A linea of -1, left by a click
    ''' outside any row, skips deletion but still refreshes the grid.
    ''' </summary>
    Private Sub EliminarDetalle()
        If linea >= 0 Then
            If Val(TextBox4.Tag) = 0 Then
                Try
                    ' Any error from deselecting, such as there being no current row, is ignored;
                    ' focus still moves to TextBox2.
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch EX As Exception
                Finally
                    TextBox2.Focus()
                End Try
                Exit Sub
            End If
            If MsgBox("¿Desea eliminar este detalle? ", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Movimiento - Eliminar Detalle") = MsgBoxResult.Yes Then
                Dim dtsNew As New DataSet
                Dim filaEliminada As Integer
                filaEliminada = linea

                ' linea is cleared before deleting so a later save cannot reuse the removed index.
                linea = 0
                Try
                    ' These rows were added but never accepted, so Delete removes them from the
                    ' collection outright and Rows.Count drops.
                    dtDetalle.Rows(filaEliminada).Delete()
                    If dtDetalle.Rows.Count = 0 Then
                        BloquearCabecera(False)
                    End If
                Catch ex As Exception
                    ' Reached when linea does not point at an existing row.
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                ' Renumbers LIN from 1 to keep it equal to row position; e.g. after deleting the
                ' second of LIN 1, 2, 3, the rows become 1, 2. Column lookup by "Lin" matches
                ' "LIN" because DataTable column names are matched without case when there is no
                ' exact match.
                For filaEliminada = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(filaEliminada).Item("Lin") = filaEliminada + 1
                Next
                estadoDetalle = 0
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            End If
        End If
        If dtDetalle.Rows.Count <> 0 Then
            Dim newTable As DataView = dtDetalle.Copy().DefaultView
            newTable.Sort = "DESCRIPCION"

            If newTable.Count = 0 Then
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
            Else
                MakeStyleDetalle()
                dgDetalle.DataSource = newTable
                dgDetalle.CurrentRowIndex = 0
            End If
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
        Total()

    End Sub

    ''' <summary>
    ''' TextBox2 is always made editable; only TextBox3, TxtMoneda1 and TxtMoneda2 follow estado.
    ''' </summary>
    Private Sub BloquearCabecera(ByVal estado As Boolean)
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = estado
        TxtMoneda1.ReadOnly = estado
        TxtMoneda2.ReadOnly = estado
    End Sub

    ''' <summary>
    ''' Adds up the IMPORTE text of every row, converted to Decimal, and shows the sum in
    ''' TxtMoneda6; e.g. "300" and "150.5" give 450.5. An empty table gives 0. IMPORTE text that
    ''' cannot be converted raises an exception.
    ''' </summary>
    Private Sub Total()
        Dim importeItem As Decimal = 0

        For i = 0 To dtDetalle.Rows.Count - 1
            importeItem += dtDetalle.Rows(i).Item("IMPORTE")

        Next

        TxtMoneda6.TextoSQL(importeItem)
    End Sub

    ''' <summary>
    ''' Loads the clicked line for editing, and only in edit mode. The hit-test row becomes linea
    ''' and estadoDetalle becomes 2, so the next AgregarDetalle replaces that row. A click outside
    ''' any row leaves linea at -1 and exits. On an error, the previous linea is restored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If Not cmdGrabar.Enabled Then
            Exit Sub
        End If

        Dim tt As Integer
        ' Acts only if the grid's current row is selected, so a click that did not select a row is
        ' ignored.
        If dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) Then
            Try
                Dim myDataGrid As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)

                tt = linea
                linea = hti.Row

                If hti.Row = -1 Then
                    Exit Sub
                Else
                    dgDetalle.Select(hti.Row)
                    estadoDetalle = 2
                    CargarLineaDetalle()
                End If
            Catch ex As Exception
                linea = tt
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            Finally
                TextBox4.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Moves focus out of the grid when it scrolls: to cmdNuevo in read-only mode, otherwise to
    ''' TxtMoneda8.
    ''' </summary>
    Private Sub dgpanel_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgpanel.Scroll
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
        Else
            TxtMoneda8.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same focus handling for dgprestamo, using TxtMoneda9 in edit mode.
    ''' </summary>
    Private Sub dgprestamo_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgprestamo.Scroll
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
        Else
            TxtMoneda9.Focus()
        End If
    End Sub

#Region " DETALLE "

    ''' <summary>
    ''' Volcar1 and Volcar2 are shown one at a time: hovering over Volcar1 swaps in Volcar2, and
    ''' leaving Volcar2 swaps back. This gives a hover effect.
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
    ''' Same hover swap for Borrar1 and Borrar2.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Hides Panel and returns focus to the amount field.
    ''' </summary>
    Private Sub cmdcerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdcerrar.Click
        Panel.Visible = False
        TxtMoneda5.Focus()
    End Sub

    ''' <summary>
    ''' Each Escape press closes one visible panel, checked in the order Panel, Panel2, Panel1. Only
    ''' when none is open does it ask to close the form. While a child control has focus, the form
    ''' receives these keys only if KeyPreview is on.
    ''' </summary>
    Private Sub Movimiento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If Panel.Visible Then
                Panel.Visible = False : Exit Sub
            End If
            If Panel2.Visible Then
                Panel2.Visible = False : Exit Sub
            End If
            If Panel1.Visible Then
                Panel1.Visible = False : Exit Sub
            End If

            If MsgBox("¿Esta seguro que va cerrar el movimiento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Movimiento Habitacion") = MsgBoxResult.Yes Then Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Hides Panel2 and returns focus to the amount field.
    ''' </summary>
    Private Sub cmdcerrarprestamo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdcerrarprestamo.Click
        Panel2.Visible = False
        TxtMoneda5.Focus()
    End Sub

    ''' <summary>
    ''' Hides Panel1 and returns focus to the amount field.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel1.Visible = False
        TxtMoneda5.Focus()
    End Sub

    ''' <summary>
    ''' Same focus handling for dg, using TxtMoneda12 in edit mode.
    ''' </summary>
    Private Sub dg_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg.Scroll
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
        Else
            TxtMoneda12.Focus()
        End If
    End Sub

#End Region

End Class
End Namespace
