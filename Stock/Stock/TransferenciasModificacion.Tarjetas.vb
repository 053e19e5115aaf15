' Handles the card (TPY) part of a stock transfer being modified: it loads card numbers for a
' product and range into detTpy, keeps entered ranges in detTarjeta, and shows both in DataGrids.
' CargarTarjetas reads rows through the shared reader dr and copies each row's values into form
' fields, which MakeDatasetTpy then appends as one detTpy row. A click on dgTarjeta stores the
' clicked line number in Linea_2. CargarLineaTarjeta and EliminarTarjeta both rely on Linea_2 and
' on Lin always equalling row position + 1. Each MakeTable* method must run before its MakeStyle*
' counterpart binds, because a grid style attaches only to a table whose name matches its
' MappingName.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form


    '*CARGAR TARJETAS EN UN RANGO DADO PARA LA TRANSFERENCIA (NO VALIDADA POR IMEI NI POR SERIE ')
    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        ' Returns "0" on success or a Spanish message the caller can show. When TextBox6.Tag is 0
        ' it exits with Nothing and leaves the grid untouched; TextBox6.Tag is used elsewhere as
        ' the product code.
        Dim dt As New DataTable
        If TextBox6.Tag = 0 Then Exit Function
        ' detTpy is created only when it is empty, so cards from earlier ranges are kept and new
        ' ones are appended after them.
        If detTpy.Rows.Count > 0 Then
            dt = detTpy.Copy()
        Else
            MakeTableTpy()
        End If
        ' dr is a form-level reader shared with other methods, and every exit path below closes
        ' it.
        dr = SentTransferencias.CargarTarjetas(codigo, desde.Trim(), hasta.Trim(), sucursal, 0)
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If
        Try
            ' contador sums CANTIDAD over all rows read. Rows with quantities 1, 1 and 0 give 2,
            ' while a result whose quantities are all 0 is reported the same way as an empty
            ' range.
            contador = 0
            Do While dr.Read
                contador += dr("CANTIDAD")
                ' The values go into form fields rather than arguments because MakeDatasetTpy
                ' reads CodTpy, CodProducto, NumTpy and cantidad from them, so they must be set
                ' before it is called.
                CodTpy = dr("CODIGO")
                CodProducto = dr("CODPRODUCTO")
                cantidad = dr("CANTIDAD")
                NumTpy = dr("NUMTPY")
                ' The filter checks whether this CODTPY is already in detTpy, so loading an
                ' overlapping range twice adds no duplicate card. Clearing the filter right after
                ' lets later code and the grid see every row.
                detTpy.DefaultView.RowFilter = "CODTPY = " & CodTpy
                If detTpy.DefaultView.Count = 0 Then
                    MakeDatasetTpy()
                End If
                detTpy.DefaultView.RowFilter = ""
            Loop
            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            End If
        Catch ex As Exception
            ' A Return inside Try still runs Finally, so the reader is closed on the error path
            ' and on the empty-sum path as well.
            Return "Ha ocurrido un error durante la Transferencia de Tpy´s"
        Finally
            dr.Close()
        End Try
        ' The style is rebuilt before binding; its "Tpy" mapping matches the table name set in
        ' MakeTableTpy.
        MakeStyleTpy()
        If detTpy.Rows.Count > 0 Then
            dgTpy.DataSource = detTpy
            Dim _row As Integer = detTpy.Rows.Count - 1
            Dim DCELL As New DataGridCell(_row, 0)
        Else
            dgTpy.DataSource = Nothing
        End If
        Return "0"
    End Function

    '*CARGAR TARJETAS EN UN RANGO DADO PARA LA TRANSFERENCIA (VALIDADO POR IMEI Ó POR SERIE ')
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        ' Uses the same guards and return values as CargarTarjetas, but the loop keeps only the
        ' last row's CANTIDAD in contador and appends nothing to detTpy. The grid is therefore
        ' rebound to whatever detTpy already holds.
        Dim dt As New DataTable
        If TextBox6.Tag = 0 Then Exit Function
        If detTpy.Rows.Count > 0 Then
            dt = detTpy.Copy()
        Else
            MakeTableTpy()
        End If
        ' Val converts the Long branch code through its text form, so the same number reaches the
        ' query.
        dr = SentTransferencias.CargarTarjetasValidadas(codigo, desde.Trim(), hasta.Trim(), Val(sucursal))
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If
        Try
            ' Rows with quantities 5 and then 0 leave contador at 0, which returns the empty-range
            ' message.
            Do While dr.Read
                contador = dr("CANTIDAD")
            Loop
            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            End If
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Transferencia de Tpy´s"
        Finally
            dr.Close()
        End Try
        MakeStyleTpy()
        If detTpy.Rows.Count > 0 Then
            dgTpy.DataSource = detTpy
            Dim _row As Integer = detTpy.Rows.Count - 1
            Dim DCELL As New DataGridCell(_row, 0)
        Else
            dgTpy.DataSource = Nothing
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Appends one detTpy row from the shared fields set by the caller's loop. Lin is 1-based: with
    ''' 2 rows already present, _Row is 3, the new row lands at index 2 and gets Lin 3. Errors go to
    ''' a message box and are not raised, so the caller keeps reading.
    ''' </summary>
    Private Sub MakeDatasetTpy()
        Dim dRow As DataRow
        Dim _Row As Integer
        Try
            _Row = detTpy.Rows.Count + 1
            dRow = detTpy.NewRow()
            detTpy.Rows.Add(dRow)
            detTpy.Rows(_Row - 1)("Lin") = _Row
            detTpy.Rows(_Row - 1)("CodTpy") = CodTpy
            detTpy.Rows(_Row - 1)("CodProducto") = CodProducto
            detTpy.Rows(_Row - 1)("NumTpy") = NumTpy
            detTpy.Rows(_Row - 1)("Cantidad") = cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Replaces detTarjeta with an empty range table, so any existing rows are dropped. Lin is
    ''' Int64 and every other column is text. The table name "Tarjeta" is what MakeStyleTarjeta maps
    ''' to.
    ''' </summary>
    Private Function MakeTableTarjeta()
        detTarjeta = New DataTable("Tarjeta")
        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim colNumTpy As New DataColumn("NumTpy", GetType(System.String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim colCantidadTotal As New DataColumn("CantidadTotal", GetType(System.String))
        Dim colDesdeCodigo As New DataColumn("DesdeCodigo", GetType(System.String))
        Dim colHastaCodigo As New DataColumn("HastaCodigo", GetType(System.String))
        Dim colCuatroPrimero As New DataColumn("CuatroPrimero", GetType(System.String))
        Dim colCuatroUltimo As New DataColumn("CuatroUltimo", GetType(System.String))
        Dim colAnteriores As New DataColumn("Anteriores", GetType(System.String))
        Dim colDespues As New DataColumn("Despues", GetType(System.String))
        Dim colEstado As New DataColumn("Estado", GetType(System.String))
        detTarjeta.Columns.Add(colLin)
        detTarjeta.Columns.Add(colCodProducto)
        detTarjeta.Columns.Add(colNumTpy)
        detTarjeta.Columns.Add(colCantidad)
        detTarjeta.Columns.Add(colCantidadTotal)
        detTarjeta.Columns.Add(colDesdeCodigo)
        detTarjeta.Columns.Add(colHastaCodigo)
        detTarjeta.Columns.Add(colCuatroPrimero)
        detTarjeta.Columns.Add(colCuatroUltimo)
        detTarjeta.Columns.Add(colAnteriores)
        detTarjeta.Columns.Add(colDespues)
        detTarjeta.Columns.Add(colEstado)
    End Function

    ''' <summary>
    ''' Uses the same schema as MakeTableTarjeta. The name "detTarjetaModificacion" matches the
    ''' MappingName in MakeStyleTarjetaModificacion, which styles dgActual.
    ''' </summary>
    Private Function MakeTableTarjetaModificacion()
        detTarjetaModificacion = New DataTable("detTarjetaModificacion")
        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim colNumTpy As New DataColumn("NumTpy", GetType(System.String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim colCantidadTotal As New DataColumn("CantidadTotal", GetType(System.String))
        Dim colDesdeCodigo As New DataColumn("DesdeCodigo", GetType(System.String))
        Dim colHastaCodigo As New DataColumn("HastaCodigo", GetType(System.String))
        Dim colCuatroPrimero As New DataColumn("CuatroPrimero", GetType(System.String))
        Dim colCuatroUltimo As New DataColumn("CuatroUltimo", GetType(System.String))
        Dim colAnteriores As New DataColumn("Anteriores", GetType(System.String))
        Dim colDespues As New DataColumn("Despues", GetType(System.String))
        Dim colEstado As New DataColumn("Estado", GetType(System.String))
        detTarjetaModificacion.Columns.Add(colLin)
        detTarjetaModificacion.Columns.Add(colCodProducto)
        detTarjetaModificacion.Columns.Add(colNumTpy)
        detTarjetaModificacion.Columns.Add(colCantidad)
        detTarjetaModificacion.Columns.Add(colCantidadTotal)
        detTarjetaModificacion.Columns.Add(colDesdeCodigo)
        detTarjetaModificacion.Columns.Add(colHastaCodigo)
        detTarjetaModificacion.Columns.Add(colCuatroPrimero)
        detTarjetaModificacion.Columns.Add(colCuatroUltimo)
        detTarjetaModificacion.Columns.Add(colAnteriores)
        detTarjetaModificacion.Columns.Add(colDespues)
        detTarjetaModificacion.Columns.Add(colEstado)
    End Function

    ''' <summary>
    ''' Builds the same columns again into a fresh detTarjetaUltimo under its own table name,
    ''' replacing any earlier instance.
    ''' </summary>
    Private Function MakeTableTarjetaUltimo()
        detTarjetaUltimo = New DataTable("detTarjetaUltimo")
        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim colNumTpy As New DataColumn("NumTpy", GetType(System.String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim colCantidadTotal As New DataColumn("CantidadTotal", GetType(System.String))
        Dim colDesdeCodigo As New DataColumn("DesdeCodigo", GetType(System.String))
        Dim colHastaCodigo As New DataColumn("HastaCodigo", GetType(System.String))
        Dim colCuatroPrimero As New DataColumn("CuatroPrimero", GetType(System.String))
        Dim colCuatroUltimo As New DataColumn("CuatroUltimo", GetType(System.String))
        Dim colAnteriores As New DataColumn("Anteriores", GetType(System.String))
        Dim colDespues As New DataColumn("Despues", GetType(System.String))
        Dim colEstado As New DataColumn("Estado", GetType(System.String))
        detTarjetaUltimo.Columns.Add(colLin)
        detTarjetaUltimo.Columns.Add(colCodProducto)
        detTarjetaUltimo.Columns.Add(colNumTpy)
        detTarjetaUltimo.Columns.Add(colCantidad)
        detTarjetaUltimo.Columns.Add(colCantidadTotal)
        detTarjetaUltimo.Columns.Add(colDesdeCodigo)
        detTarjetaUltimo.Columns.Add(colHastaCodigo)
        detTarjetaUltimo.Columns.Add(colCuatroPrimero)
        detTarjetaUltimo.Columns.Add(colCuatroUltimo)
        detTarjetaUltimo.Columns.Add(colAnteriores)
        detTarjetaUltimo.Columns.Add(colDespues)
        detTarjetaUltimo.Columns.Add(colEstado)
    End Function
    ''' <summary>
    ''' Builds detTpy with one row per card number. Lin is kept equal to row position + 1 by
    ''' MakeDatasetTpy and EliminarTarjeta, and the name "Tpy" must match MakeStyleTpy.
    ''' </summary>
    Private Function MakeTableTpy()

        detTpy = New DataTable("Tpy")
        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodTpy As New DataColumn("CodTpy", GetType(System.String))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim colNumTpy As New DataColumn("NumTpy", GetType(System.String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(System.String))
        detTpy.Columns.Add(colLin)
        detTpy.Columns.Add(colCodTpy)
        detTpy.Columns.Add(colCodProducto)
        detTpy.Columns.Add(colNumTpy)
        detTpy.Columns.Add(colCantidad)
    End Function

    ''' <summary>
    ''' A DataGrid with a table style shows only the columns listed in it, so NumTpy, CuatroPrimero,
    ''' CuatroUltimo, Anteriores, Despues and Estado stay out of dgTarjeta. Clearing TableStyles
    ''' first stops repeated calls from adding a second style with the same mapping name, which the
    ''' collection rejects.
    ''' </summary>
    Private Function MakeStyleTarjeta()
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "Tarjeta"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        Dim TextColumn As DataGridTextBoxColumn
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Lin"
        TextColumn.HeaderText = "Línea"
        TextColumn.Width = 50
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "CodProducto"
        TextColumn.HeaderText = "CodProducto"
        ' Width 0 keeps the column in the style but out of view.
        TextColumn.Width = 0
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Descripcion"
        TextColumn.HeaderText = "Descripcion"
        TextColumn.Width = 0
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "DesdeCodigo"
        TextColumn.HeaderText = "Desde"
        TextColumn.Width = 95
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "HastaCodigo"
        TextColumn.HeaderText = "Hasta"
        TextColumn.Width = 95
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "CantidadTotal"
        TextColumn.HeaderText = "Cantidad Total"
        TextColumn.Width = 80
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Cantidad"
        TextColumn.HeaderText = "Cantidad"
        TextColumn.Width = 80
        TableStyle.GridColumnStyles.Add(TextColumn)
        ' The selection color is taken from the BottomRightColor control at the time of the call.
        TableStyle.SelectionBackColor = BottomRightColor.Color

        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(TableStyle)
    End Function
    ''' <summary>
    ''' Builds the same layout as MakeStyleTarjeta for dgActual, bound through the name
    ''' detTarjetaModificacion.
    ''' </summary>
    Private Function MakeStyleTarjetaModificacion()
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "detTarjetaModificacion"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        Dim TextColumn As DataGridTextBoxColumn
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Lin"
        TextColumn.HeaderText = "Línea"
        TextColumn.Width = 50
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "CodProducto"
        TextColumn.HeaderText = "CodProducto"
        TextColumn.Width = 0
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Descripcion"
        TextColumn.HeaderText = "Descripcion"
        TextColumn.Width = 0
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "DesdeCodigo"
        TextColumn.HeaderText = "Desde"
        TextColumn.Width = 95
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "HastaCodigo"
        TextColumn.HeaderText = "Hasta"
        TextColumn.Width = 95
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "CantidadTotal"
        TextColumn.HeaderText = "Cantidad Total"
        TextColumn.Width = 80
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Cantidad"
        TextColumn.HeaderText = "Cantidad"
        TextColumn.Width = 80
        TableStyle.GridColumnStyles.Add(TextColumn)
        TableStyle.SelectionBackColor = BottomRightColor.Color

        dgActual.ReadOnly = True
        dgActual.TableStyles.Clear()
        dgActual.TableStyles.Add(TableStyle)
    End Function
    ''' <summary>
    ''' The fixed columns take 50 + 90 + 90 + 40 = 270 pixels, and NumTpy gets a width tied to the
    ''' form.
    ''' </summary>
    Private Function MakeStyleTpy()
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "Tpy"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        Dim TextColumn As DataGridTextBoxColumn
        'estilo de la columna lin del grid
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Lin"
        TextColumn.HeaderText = "Línea"
        TextColumn.Width = 50
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "CodTpy"
        TextColumn.HeaderText = "CodTpy"
        TextColumn.Width = 90
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "CodProducto"
        TextColumn.HeaderText = "CodProducto"
        TextColumn.Width = 90
        TableStyle.GridColumnStyles.Add(TextColumn)

        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "NumTpy"
        TextColumn.HeaderText = "NumTpy"
        ' NumTpy follows the form width when this runs: an 800-pixel form gives 460. The width is
        ' recomputed only when the method is called again, not on resize.
        TextColumn.Width = Me.Width - 340
        TableStyle.GridColumnStyles.Add(TextColumn)
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Cantidad"
        TextColumn.HeaderText = "Cantidad"
        TextColumn.Width = 40
        TableStyle.GridColumnStyles.Add(TextColumn)
        TableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgTpy.ReadOnly = True
        dgTpy.TableStyles.Clear()
        dgTpy.TableStyles.Add(TableStyle)
    End Function


    ''' <summary>
    ''' Hides the card entry panel, re-enables the other panels, returns focus to TextBox6 and then
    ''' calls CapturarRangos.
    ''' </summary>
    Private Sub cmdCancelarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTarjeta.Click
        HabilitarPaneles()
        Panel1.Visible = False
        TextBox6.Focus()
        CapturarRangos()
    End Sub

    Private Sub pbEliminarTarjetas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbEliminarTarjetas.Click
        EliminarTarjeta()
    End Sub
    ''' <summary>
    ''' Removes the range line selected in dgTarjeta (Linea_2, 1-based) together with the detTpy
    ''' cards whose NumTpy falls inside it, then renumbers both tables. With an empty detTarjeta it
    ''' only moves focus, and with Linea_2 at 0 nothing happens.
    ''' </summary>
    Private Sub EliminarTarjeta()
        If detTarjeta.Rows.Count = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If
        ' Linea_2 is tested as a Boolean, so any nonzero line number passes.
        If Linea_2 Then
            If MsgBox("¿Desea eliminar el Detalle ?  " & detTarjeta.Rows(Linea_2 - 1).Item("NumTpy"), MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                Dim row As Integer
                row = Linea_2 - 1
                ' The selection is reset before removal, so a later delete needs a fresh click on
                ' the grid.
                EstadoDetalle2 = 0
                Linea_2 = 0
                'buscamos en que parte del arreglo detTpy esta el detalle de la tarjeta a eliminar
                Dim detdetdetTpy As New DataTable
                ' Filtering a copy leaves detTpy's own DefaultView free for the per-card lookup
                ' below.
                detdetdetTpy = detTpy.Copy()
                ' The bounds are read before the Delete on the next line removes the row. A range
                ' from 1000 to 1004 selects the copy rows whose NumTpy is 1000 through 1004.
                detdetdetTpy.DefaultView.RowFilter = "NUMTPY >= " & detTarjeta.Rows(row).Item("DESDECODIGO") & " AND NUMTPY <=  " & detTarjeta.Rows(row).Item("HASTACODIGO")
                detTarjeta.Rows(row).Delete()
                Dim _hasta As Long = detdetdetTpy.DefaultView.Count - 1
                Dim imeis, sql As String
                Dim cantidadtarjeta As Integer = 0
                Dim restartpy As Decimal = 0
                ' Each matched copy row is found again in detTpy by its Lin. This works only
                ' because Lin is not renumbered until after this loop, so the copy and the live
                ' table still agree.
                For i As Integer = 0 To detdetdetTpy.DefaultView.Count - 1
                    imeis = detdetdetTpy.DefaultView(i).Item("LIN")
                    detTpy.DefaultView.RowFilter = "LIN = " & detdetdetTpy.DefaultView(i).Item("LIN")
                    ' Only an exact single match is deleted; zero or several matches leave detTpy
                    ' unchanged for that card.
                    If detTpy.DefaultView.Count = 1 Then
                        cantidadtarjeta = detTpy.DefaultView(0).Item("LIN")
                        restartpy = restartpy + 1
                        detTpy.DefaultView(0).Delete()
                    Else
                        sql = detdetdetTpy.DefaultView(i).Item("LIN") & " - - " & detdetdetTpy.DefaultView(i).Item("NUMTPY")
                    End If
                    ' The filter is cleared each pass, so the next lookup and the grid start from
                    ' the full table.
                    detTpy.DefaultView.RowFilter = ""
                Next
                ' Renumbering restores Lin = position + 1, which MakeDatasetTpy and later deletes
                ' depend on.
                For i As Integer = 0 To detTpy.Rows.Count - 1
                    detTpy.Rows(i).Item("Lin") = i + 1
                Next
                ' With no ranges left, the grid is unbound and its style removed; MakeStyleTarjeta
                ' below puts the style back for the next load.
                If detTarjeta.Rows.Count = 0 Then
                    dgTarjeta.TableStyles.Clear()
                    dgTarjeta.DataSource = Nothing
                Else
                    ' Reuses row as the counter, so the numbers shown in dgTarjeta and read by
                    ' CargarLineaTarjeta match positions again.
                    For row = 0 To detTarjeta.Rows.Count - 1
                        detTarjeta.Rows(row).Item("Lin") = row + 1
                    Next
                End If
                If detTpy.Rows.Count > 0 Then
                    dgTpy.DataSource = detTpy
                    MakeStyleTpy()

                Else
                    dgTpy.DataSource = Nothing
                End If
                MakeStyleTarjeta()
                TextBox9.Text = ""
                TextBox20.Text = ""
                TextBox9.Focus()
            Else
                'no hacer nada
                EstadoDetalle2 = 2
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox20. '*' opens a stock lookup and puts the chosen card number
    ''' into TextBox9.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox20.Focus()
        End If

        ' d is appended to every filter passed to the helpers below.
        Dim Res As Decimal = 0
        Const d As String = "---"
        Dim _CodSucursal As Long = 0
        If Asc(e.KeyChar) = 42 Then
            ' When a TRANSFERENCIASDETALLE row exists for this product and transfer TextBox8, Res
            ' takes the quantity stored there; otherwise it stays 0.
            If Principal.funcion.Validar_Tabla("CODPRODUCTO", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " AND CODTRANSFERENCIA", Val(TextBox8.Text) & "'" & d, Principal.EmpCodigo) > 0 Then
                Res = Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADTRANFERENCIA,0", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & TextBox6.Tag & " " & "AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " " & d, "", Principal.EmpCodigo)
            Else
                Res = 0
            End If
            ' Chooses the branch whose stock is searched. Case 0 is tested first, so a product not
            ' yet in the transfer never reaches the CantidadAux comparisons. With CantidadAux 10,
            ' Res 12 searches CodSucursalDestino and Res 4 searches TextBox1.Tag.
            Select Case Res
                Case 0
                    ' With Res 0, a destination equal to TextBox2.Tag switches the search to
                    ' TextBox1.Tag.
                    If CodSucursalDestino = Val(TextBox2.Tag) Then
                        _CodSucursal = Val(TextBox1.Tag)
                    Else
                        _CodSucursal = Val(CodSucursalDestino)
                    End If

                Case Is >= CantidadAux
                    _CodSucursal = Val(CodSucursalDestino)
                Case Is < CantidadAux
                    _CodSucursal = Val(TextBox1.Tag)
            End Select

            ' The lookup lists stock rows of _CodSucursal with ESTADO 0 for the product in
            ' TextBox6.Tag.
            MdBuscador.Buscar_Tabla("TPYSTOCK T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO = P.CODPRODUCTO",
                                    "P.DESPRODUCTO", "T.CODTPY", "T.NUMPTY", "Buscar Tpy", "T.CODSUCURSAL = " &
                                    Val(_CodSucursal) & " AND T.ESTADO = 0 AND T.CODPRODUCTO = " & TextBox6.Tag & d, "", "", "", "", "", "", "", "", "", "", "")

            ' A key of "0" means nothing was picked, and TextBox9 keeps its text. Setting Handled
            ' stops the '*' itself from being typed.
            If Not MdBuscador.Campo_clave_tablas = "0" Then TextBox9.Text = MdBuscador.Campo_numero_tablas
            e.Handled = True
        End If

        ' A NUL character is swallowed.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the accept button. '*' copies TextBox5's text in as the end of the
    ''' range and is not typed itself.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = 13 Then
            cmdAceptarTarjeta.Focus()
        End If
        If Asc(e.KeyChar) = 42 Then
            TextBox20.Text = TextBox5.Text
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Either arrow key jumps to the other range box; TextBox20_KeyDown mirrors this.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Column 0 of dgTarjeta is Lin, so Linea_2 becomes the 1-based line number rather than the
    ''' grid row index. The empty Catch ends the handler silently on any error in the lookup.
    ''' </summary>
    Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim dg As DataGrid
            Dim hti As DataGrid.HitTestInfo
            dg = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)
            Linea_2 = dgTarjeta.Item(hti.Row, 0)
            dgTarjeta.Select(hti.Row)
            CargarLineaTarjeta()
        Catch
        Finally
        End Try
    End Sub



    ''' <summary>
    ''' Loads the selected range back into the entry boxes. This needs Linea_2 of at least 1 and Lin
    ''' equal to row position + 1. EstadoDetalle2 is set to 2, the same value EliminarTarjeta sets
    ''' when deletion is declined.
    ''' </summary>
    Private Sub CargarLineaTarjeta()
        TextBox9.Tag = detTarjeta.Rows(Linea_2 - 1).Item("CodProducto")
        TextBox9.Text = detTarjeta.Rows(Linea_2 - 1).Item("DesdeCodigo")
        TextBox20.Text = detTarjeta.Rows(Linea_2 - 1).Item("HastaCodigo")
        TextBox9.Focus()
        EstadoDetalle2 = 2

    End Sub

    ''' <summary>
    ''' Button1_Click shows Panel3 and Button2_Click hides it again.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = False
    End Sub

    ''' <summary>
    ''' Shows Panel4 above the other controls while the other panels are disabled, and turns
    ''' cmdMostrarDetalles off.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel4.Visible = True
        Panel4.BringToFront()
        cmdSalirRango.Focus()
        cmdMostrarDetalles.Enabled = False

    End Sub

    ''' <summary>
    ''' Undoes cmdMostrarTPY_Click and also hides Panel5. cmdMostrarDetalles is not re-enabled here.
    ''' </summary>
    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        'Habilitar paneles
        HabilitarPaneles()
        Panel4.Visible = False
        Panel5.Visible = False
        TextBox6.Focus()
    End Sub

End Class
End Namespace
