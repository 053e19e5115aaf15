' Loads and displays data for modifying a stock transfer whose number is typed in TextBox8, and
' handles ESN entry and removal on the same form. Numbers from TextBox8 go to SentTransferencias
' queries, the returned DataTables are bound to DataGrids, and each MakeStyle routine then
' installs a table style whose MappingName must match the bound table's name for its columns to
' apply. State is shared through form-level fields: CodSucursalDestino is set while cards are
' loaded and later chooses the ESN search filter. CodigProducto, Rango1 and Rango2 are set by
' clicking a generated range and consumed by the details button, so a row must be clicked first.
' Linea_6 picks the ESN line to delete.
Imports System.Data.SqlClient
Imports SentTransferencias
Imports System.Drawing.Drawing2D
Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region " Modulos "

    ''' <summary>
    ''' With opcion 0, rebuilds the "current" card grid from every generated range, merges the
    ''' transfer's subdetail into detTpy and binds dgActual. Any other opcion appends only ranges
    ''' that pass CargarTarjetasValidadas to detTarjeta and binds dgTarjeta, so repeated calls keep
    ''' adding rows. Nothing is loaded when TextBox8 is blank, but the grids are still rebound.
    ''' </summary>
    Private Sub CargarTarjetasTpyModificacion(ByVal opcion As Integer)

        Dim Tarjetas As New DataTable()
        Dim LineTarjeta, i As Integer
        Dim Datafila1 As DataRow
        Dim CantidadTotal As Decimal = 0

        ' Only the opcion 0 path starts from an empty table; detTarjeta is never cleared here.
        If opcion = 0 Then detTarjetaModificacion.Rows.Clear()

        If TextBox8.Text.Trim.Length > 0 Then

            ' Val reads the leading number of the text, so "125abc" is sent as 125 and non-numeric
            ' text as 0.
            Tarjetas = SentTransferencias.CargarRangosGenerados(Val(TextBox8.Text), 1)
            ' The destination branch of this transfer is kept at form level; TextBox21_KeyPress
            ' compares it with TextBox2.Tag to choose which branch to search for ESNs.
            CodSucursalDestino = Funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)

            For i = 0 To Tarjetas.Rows.Count - 1
                If opcion = 0 Then

                    ' Lin is 1-based and derived from the current count: with 3 rows present the
                    ' new row gets Lin 4 and is then filled through index 3, the position it was
                    ' just appended at.
                    LineTarjeta = detTarjetaModificacion.Rows.Count + 1
                    Datafila1 = detTarjetaModificacion.NewRow
                    Datafila1.Item("Lin") = LineTarjeta
                    detTarjetaModificacion.Rows.Add(Datafila1)

                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("CodProducto") = Tarjetas.Rows(i).Item("CODPRODUCTO")
                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("NumTpy") = Tarjetas.Rows(i).Item("RANGO1")
                    ' Quantities are rounded to whole numbers, so a stored 10.6 shows as 11.
                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("Cantidad") = Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDAD")), 0)
                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("CantidadTotal") = Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDADTOTAL")), 0)
                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("DesdeCodigo") = Tarjetas.Rows(i).Item("RANGO1")
                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("HastaCodigo") = Tarjetas.Rows(i).Item("RANGO2")

                    ' The Cuatro columns receive the full range bounds, the same values as
                    ' DesdeCodigo and HastaCodigo.
                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("CuatroPrimero") = Tarjetas.Rows(i).Item("RANGO1")
                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("CuatroUltimo") = Tarjetas.Rows(i).Item("RANGO2")

                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("Anteriores") = 1
                    detTarjetaModificacion.Rows(LineTarjeta - 1).Item("Despues") = 1

                Else
                    ' The last range is handled apart from the rest: only for it is a message
                    ' shown when validation does not return "0". Earlier ranges that fail are
                    ' skipped without notice.
                    If i = Tarjetas.Rows.Count - 1 Then
                        If CargarTarjetasValidadas(Val(Tarjetas.Rows(i).Item("CODPRODUCTO")), Tarjetas.Rows(i).Item("RANGO1"), Tarjetas.Rows(i).Item("RANGO2"), Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDADTOTAL")), 0), Val(CodSucursalDestino)) <> "0" Then
                            Mensajes("No existen TPY disponibles, de la secuencia Actual")
                        Else

                            LineTarjeta = detTarjeta.Rows.Count + 1
                            Datafila1 = detTarjeta.NewRow
                            Datafila1.Item("Lin") = LineTarjeta
                            detTarjeta.Rows.Add(Datafila1)

                            detTarjeta.Rows(LineTarjeta - 1).Item("CodProducto") = Tarjetas.Rows(i).Item("CODPRODUCTO")
                            detTarjeta.Rows(LineTarjeta - 1).Item("NumTpy") = Tarjetas.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(LineTarjeta - 1).Item("Cantidad") = Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDAD")), 0)
                            detTarjeta.Rows(LineTarjeta - 1).Item("CantidadTotal") = Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDADTOTAL")), 0)
                            detTarjeta.Rows(LineTarjeta - 1).Item("DesdeCodigo") = Tarjetas.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(LineTarjeta - 1).Item("HastaCodigo") = Tarjetas.Rows(i).Item("RANGO2")

                            detTarjeta.Rows(LineTarjeta - 1).Item("CuatroPrimero") = Tarjetas.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(LineTarjeta - 1).Item("CuatroUltimo") = Tarjetas.Rows(i).Item("RANGO2")

                            detTarjeta.Rows(LineTarjeta - 1).Item("Anteriores") = 1
                            detTarjeta.Rows(LineTarjeta - 1).Item("Despues") = 1

                            ' Runs after the row is filled so the count it leaves in contador can
                            ' overwrite the Cantidad copied from the range; moving the assignment
                            ' below before this call would keep the stale value.
                            CargarTarjetas(Tarjetas.Rows(i).Item("CODPRODUCTO"), Tarjetas.Rows(i).Item("RANGO1"), Tarjetas.Rows(i).Item("RANGO2"), Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDADTOTAL")), 0), Val(CodSucursalDestino))
                            detTarjeta.Rows(LineTarjeta - 1).Item("Cantidad") = contador

                        End If
                    Else
                        ' A "0" result from CargarTarjetasValidadas is treated as the range being
                        ' acceptable; any other value skips the range.
                        If CargarTarjetasValidadas(Val(Tarjetas.Rows(i).Item("CODPRODUCTO")), Tarjetas.Rows(i).Item("RANGO1"), Tarjetas.Rows(i).Item("RANGO2"), Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDADTOTAL")), 0), Val(CodSucursalDestino)) = "0" Then

                            LineTarjeta = detTarjeta.Rows.Count + 1
                            Datafila1 = detTarjeta.NewRow
                            Datafila1.Item("Lin") = LineTarjeta
                            detTarjeta.Rows.Add(Datafila1)

                            detTarjeta.Rows(LineTarjeta - 1).Item("CodProducto") = Tarjetas.Rows(i).Item("CODPRODUCTO")
                            detTarjeta.Rows(LineTarjeta - 1).Item("NumTpy") = Tarjetas.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(LineTarjeta - 1).Item("Cantidad") = Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDAD")), 0)
                            detTarjeta.Rows(LineTarjeta - 1).Item("CantidadTotal") = Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDADTOTAL")), 0)
                            detTarjeta.Rows(LineTarjeta - 1).Item("DesdeCodigo") = Tarjetas.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(LineTarjeta - 1).Item("HastaCodigo") = Tarjetas.Rows(i).Item("RANGO2")

                            detTarjeta.Rows(LineTarjeta - 1).Item("CuatroPrimero") = Tarjetas.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(LineTarjeta - 1).Item("CuatroUltimo") = Tarjetas.Rows(i).Item("RANGO2")

                            detTarjeta.Rows(LineTarjeta - 1).Item("Anteriores") = 1
                            detTarjeta.Rows(LineTarjeta - 1).Item("Despues") = 1

                            CargarTarjetas(Tarjetas.Rows(i).Item("CODPRODUCTO"), Tarjetas.Rows(i).Item("RANGO1"), Tarjetas.Rows(i).Item("RANGO2"), Math.Round(CDec(Tarjetas.Rows(i).Item("CANTIDADTOTAL")), 0), Val(CodSucursalDestino))
                            detTarjeta.Rows(LineTarjeta - 1).Item("Cantidad") = contador

                        End If
                    End If

                End If
            Next
        End If
        ' Only the rebuild path loads the subdetail and binds the current grid; otherwise the new
        ' card list is shown.
        If opcion = 0 Then
            Dim detTpys As New DataTable()
            Dim e As Integer

            detTpys = SentTransferencias.CargarSubdetalle(TextBox8.Text)
            For e = 0 To detTpys.Rows.Count - 1

                ' These form-level fields are assigned from the subdetail row before
                ' MakeDatasetTpy runs for it.
                CodTpy = CLng(detTpys.Rows(e).Item("CODIGO"))
                CodProducto = CLng(detTpys.Rows(e).Item("CODPRODUCTO"))
                cantidad = CStr(detTpys.Rows(e).Item("CANTIDAD"))
                NumTpy = CStr(detTpys.Rows(e).Item("NUMTPY"))

                ' The filter acts as a duplicate check: a TPY code already present in detTpy is
                ' not added again, so calling this more than once does not duplicate entries.
                detTpy.DefaultView.RowFilter = "CODTPY = " & CodTpy
                If detTpy.DefaultView.Count = 0 Then MakeDatasetTpy()
                ' The filter is cleared so later readers and grids bound to detTpy see all rows
                ' again.
                detTpy.DefaultView.RowFilter = ""

            Next

            dgActual.DataSource = detTarjetaModificacion
            MakeStyleTarjetaModificacion()


        Else
            dgTarjeta.DataSource = detTarjeta
            MakeStyleTarjeta()
        End If

    End Sub

    ''' <summary>
    ''' Loads the generated ranges for the transfer in TextBox8 (query flag 0, where the card loader
    ''' passes 1) and shows them, or unbinds the grid when there are none. A blank TextBox8 leaves
    ''' the grid as it was.
    ''' </summary>
    Private Sub CargarRangoGenerados()

        If TextBox8.Text.Trim.Length > 0 Then
            detRango = SentTransferencias.CargarRangosGenerados(Val(TextBox8.Text), 0)

            If detRango.Rows.Count > 0 Then

                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()

            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Defines the "Rangos" columns for dgRangosGenerados. Their order is relied on by
    ''' dgRangosGenerados_MouseUp, which reads columns 2, 3 and 4 by position, so inserting or
    ''' reordering columns here changes what is read there.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()

        Dim myTimeTableStyle As New DataGridTableStyle
        Dim ColumnTextBox As DataGridTextBoxColumn

        myTimeTableStyle.MappingName = "Rangos"
        myTimeTableStyle.AlternatingBackColor = Color.LightGray
        myTimeTableStyle.AllowSorting = False

        ColumnTextBox = New DataGridTextBoxColumn

        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "NUMTRANSFERENCIA"
        ColumnTextBox.HeaderText = "Transferencia Nro."
        ColumnTextBox.Width = 85
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'CodigoBarra
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "CodigoBarra"
        ColumnTextBox.HeaderText = "Cod. Producto"
        ColumnTextBox.Width = 90
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "CodProducto"
        ColumnTextBox.HeaderText = "CodProducto"
        ' Width 0 hides the product code while keeping it readable by column index.
        ColumnTextBox.Width = 0
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Rango1"
        ColumnTextBox.HeaderText = "Desde"
        ColumnTextBox.Width = 120
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Rango2"
        ColumnTextBox.HeaderText = "Hasta"
        ColumnTextBox.Width = 120
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'Cantidad()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Cantidad"
        ColumnTextBox.HeaderText = "Cantidad"
        ' This column takes what remains of the form width; a form 1000 pixels wide gives 1000 -
        ' 615 = 385. A form narrower than 615 pixels would yield a negative width.
        ColumnTextBox.Width = Me.Width - 615
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        myTimeTableStyle.SelectionBackColor = Color.PaleGreen

        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(myTimeTableStyle)

    End Function

    ''' <summary>
    ''' Disables the three buttons that show TPY, SIM card and ESN details.
    ''' </summary>
    Private Sub DesHabilitarShow()
        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False
    End Sub

    ''' <summary>
    ''' Stores the product and range of the clicked row for cmdMostrarDetalles_Click and enables
    ''' that button.
    ''' </summary>
    Private Sub dgRangosGenerados_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgRangosGenerados.MouseUp

        Try
            Dim Grilla As DataGrid = DirectCast(sender, DataGrid)
            Dim oHitTestInfo As DataGrid.HitTestInfo = Grilla.HitTest(e.X, e.Y)

            ' Columns 2, 3 and 4 are CodProducto, Rango1 and Rango2 as laid out in
            ' MakeStyleRangosGenerados.
            CodigProducto = CLng(dgRangosGenerados.Item(oHitTestInfo.Row, 2))
            Rango1 = CStr(dgRangosGenerados.Item(oHitTestInfo.Row, 3))
            Rango2 = CStr(dgRangosGenerados.Item(oHitTestInfo.Row, 4))

            dgRangosGenerados.Select(oHitTestInfo.Row)
            cmdMostrarDetalles.Enabled = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fetches the individual TPYs in the selected product range and shows them with their count in
    ''' Panel5. It does nothing until a range row has been clicked, because CodigProducto is 0 then.
    ''' </summary>
    Private Sub cmdMostrarDetalles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarDetalles.Click

        If CodigProducto = 0 Then Exit Sub
        ' A fresh empty table is assigned first so the count shown below is 0 when TextBox8 is
        ' blank instead of a previous result.
        detRangoTpy = New DataTable("RangosTpy")

        If TextBox8.Text.Trim.Length > 0 Then
            detRangoTpy = SentTransferencias.CargarRangos(Val(TextBox8.Text), CodigProducto, Rango1, Rango2)

            If detRangoTpy.Rows.Count > 0 Then

                dgRangoTpy.DataSource = detRangoTpy
                MakeStyleRangos()

            Else
                dgRangoTpy.DataSource = Nothing
            End If

        End If

        Panel5.Visible = True
        ' The count is taken from the table even when the grid was unbound for having no rows, so
        ' an empty result displays 0.
        Label21.Text = detRangoTpy.Rows.Count
        Panel5.BringToFront()
        cmdAceptarTpy.Focus()

    End Sub

    ''' <summary>
    ''' The style's MappingName "RangosTpy" matches the table name used in cmdMostrarDetalles_Click;
    ''' the single visible column widens with the form, e.g. 1000 - 515 = 485 pixels.
    ''' </summary>
    Private Function MakeStyleRangos()

        Dim myTimeTableStyle As New DataGridTableStyle
        Dim ColumnTextBox As DataGridTextBoxColumn

        myTimeTableStyle.MappingName = "RangosTpy"
        myTimeTableStyle.AlternatingBackColor = Color.LightGray
        myTimeTableStyle.AllowSorting = False

        ColumnTextBox = New DataGridTextBoxColumn

        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "NumTpy"
        ColumnTextBox.HeaderText = "Número Tpy"
        ColumnTextBox.Width = Me.Width - 515
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        myTimeTableStyle.SelectionBackColor = Color.PaleGreen

        dgRangoTpy.ReadOnly = True
        dgRangoTpy.TableStyles.Clear()
        dgRangoTpy.TableStyles.Add(myTimeTableStyle)

    End Function

    ''' <summary>
    ''' Closing the panel also disables the details button, so another range row must be clicked
    ''' (MouseUp re-enables it) before details can be shown again.
    ''' </summary>
    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        Panel5.Visible = False
        cmdMostrarDetalles.Enabled = False

        cmdSalirRango.Focus()
    End Sub

    ''' <summary>
    ''' Button5 and Button4 do the same thing: re-enable the panels, hide Panel7 and return to the
    ''' product field.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        HabilitarPaneles()
        Panel7.Visible = False
        TextBox6.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel7.Visible = False
        TextBox6.Focus()
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    ''' <summary>
    ''' Deletes the ESN line selected by the 1-based Linea_6 after confirmation, removes the
    ''' matching row by CODDSN from detEquipoModificacion, and renumbers Lin in both tables. With an
    ''' empty list focus returns to the entry box; with Linea_6 at 0 nothing happens.
    ''' </summary>
    Private Sub EliminarESN()

        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If Linea_6 <> 0 Then
            If MsgBox("¿Desea eliminar el Detalle ?  " & detDsn.Rows(Linea_6 - 1).Item("ESN"), MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then

                Dim Dataset As New DataSet
                Dim i As Integer
                i = Linea_6 - 1

                Dim detaux As New DataTable
                ' The filter runs on a copy so the view of detEquipoModificacion is not changed;
                ' the copy keeps the same row order, which lets the position found in it be used
                ' to delete from the original.
                detaux = detEquipoModificacion.Copy
                detaux.DefaultView.RowFilter = "CODDSN = " & detDsn.Rows(i).Item("CODDSN") & " "

                If detaux.DefaultView.Count > 0 Then
                    detEquipoModificacion.Rows(detaux.Rows.IndexOf(detaux.DefaultView(0).Row)).Delete()
                End If

                detaux.DefaultView.RowFilter = ""

                Dim x As Integer
                For x = 0 To detEquipoModificacion.Rows.Count - 1
                    ' Renumbers from 1 so the displayed line numbers stay consecutive after the
                    ' removal.
                    detEquipoModificacion.Rows(x).Item("Lin") = x + 1
                Next

                detDsn.Rows(i).Delete()

                ' After a deletion the selection is reset, so another line must be chosen before
                ' the next delete; answering No sets EstadoDetalle6 to 2 instead.
                EstadoDetalle6 = 0
                Linea_6 = 0

                For i = 0 To detDsn.Rows.Count - 1
                    ' A deleted row that was not newly added stays in the collection marked
                    ' Deleted and its values cannot be set, so it is skipped.
                    If detDsn.Rows(i).RowState <> DataRowState.Deleted Then
                        detDsn.Rows(i).Item("Lin") = i + 1
                    End If
                Next

                ' When no rows remain the grid is unbound and its styles cleared; MakeStyleDSN
                ' below installs the style again either way.
                If detDsn.Rows.Count = 0 Then
                    dgDsn.TableStyles.Clear()
                    dgDsn.DataSource = Nothing
                End If

                MakeStyleDSN()

                TextBox21.Text = ""
                TextBox21.Focus()

            Else
                EstadoDetalle6 = 2
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows line, ESN and quantity for the "detEsn" table in dgDsn. MakeStyleDSN1 targets the same
    ''' grid and table name, so whichever of the two ran last decides the layout, since each clears
    ''' the grid's styles first.
    ''' </summary>
    Private Function MakeStyleDSN()

        Dim myTimeTableStyle As New DataGridTableStyle
        Dim ColumnTextBox As DataGridTextBoxColumn

        myTimeTableStyle.MappingName = "detEsn"
        myTimeTableStyle.AlternatingBackColor = Color.LightGray
        myTimeTableStyle.AllowSorting = False

        'Lin()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Lin"
        ColumnTextBox.HeaderText = "Línea"
        ColumnTextBox.Width = 50
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'ESN()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "ESN"
        ColumnTextBox.HeaderText = "ESN"
        ColumnTextBox.Width = 150
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'Cantidad()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Cantidad"
        ColumnTextBox.HeaderText = "Cantidad"
        ColumnTextBox.Width = 55
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        myTimeTableStyle.SelectionBackColor = BottomRightColor.Color

        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(myTimeTableStyle)

    End Function

    ''' <summary>
    ''' Same three columns as MakeStyleDSN but for the "detEquipoModificacion" table in
    ''' dgEquipoActual.
    ''' </summary>
    Private Function MakeStyleEquipoModificacion()

        Dim myTimeTableStyle As New DataGridTableStyle
        Dim ColumnTextBox As DataGridTextBoxColumn

        myTimeTableStyle.MappingName = "detEquipoModificacion"
        myTimeTableStyle.AlternatingBackColor = Color.LightGray
        myTimeTableStyle.AllowSorting = False

        'Lin()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Lin"
        ColumnTextBox.HeaderText = "Línea"
        ColumnTextBox.Width = 50
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'ESN()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "ESN"
        ColumnTextBox.HeaderText = "ESN"
        ColumnTextBox.Width = 150
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'Cantidad()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Cantidad"
        ColumnTextBox.HeaderText = "Cantidad"
        ColumnTextBox.Width = 55
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)


        myTimeTableStyle.SelectionBackColor = BottomRightColor.Color

        dgEquipoActual.ReadOnly = True
        dgEquipoActual.TableStyles.Clear()
        dgEquipoActual.TableStyles.Add(myTimeTableStyle)

    End Function

    ''' <summary>
    ''' Alternative "detEsn" layout for dgDsn with product code and description present but hidden
    ''' at width 0, and the ESN column sized from the form width, e.g. 1000 - 478 = 522 pixels.
    ''' </summary>
    Private Function MakeStyleDSN1()

        Dim myTimeTableStyle As New DataGridTableStyle
        Dim ColumnTextBox As DataGridTextBoxColumn

        myTimeTableStyle.MappingName = "detEsn"
        myTimeTableStyle.AlternatingBackColor = Color.LightGray
        myTimeTableStyle.AllowSorting = False

        'Lin()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Lin"
        ColumnTextBox.HeaderText = "Línea"
        ColumnTextBox.Width = 50
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'Codigo()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "CodProducto"
        ColumnTextBox.HeaderText = "CodProducto"
        ColumnTextBox.Width = 0
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'Desc()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Descripcion"
        ColumnTextBox.HeaderText = "Descripcion"
        ColumnTextBox.Width = 0
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'ESN()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "ESN"
        ColumnTextBox.HeaderText = "ESN"
        ColumnTextBox.Width = Me.Width - 478
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        'Cantidad()
        ColumnTextBox = New DataGridTextBoxColumn
        ColumnTextBox.MappingName = "Cantidad"
        ColumnTextBox.HeaderText = "Cantidad"
        ColumnTextBox.Width = 55
        myTimeTableStyle.GridColumnStyles.Add(ColumnTextBox)

        myTimeTableStyle.SelectionBackColor = Color.PaleGreen

        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(myTimeTableStyle)

    End Function

    ''' <summary>
    ''' Checks that the typed ESN exists in stock for the branch in TextBox1.Tag and the product in
    ''' TextBox6.Tag with ESTADO 0; the found equipment code is stored in TextBox21.Tag before
    ''' CargarDsn runs.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated

        If TextBox21.Text.Trim.Length > 0 Then
            ' Single quotes in the ESN are doubled so the text stays one SQL string literal.
            TextBox21.Tag = Funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox1.Tag & _
            " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & "  ----", "", EmpCodigo)

            ' A Tag of 0 is treated as not found: the message is shown, focus returns to the box
            ' and CargarDsn is not called.
            If TextBox21.Tag = 0 Then
                Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe...")
                TextBox21.Focus()
                Exit Sub
            End If

            CargarDsn()

        End If

    End Sub

    ''' <summary>
    ''' Enter (ASCII 13) moves on or checks the serial length, an asterisk (ASCII 42) opens an ESN
    ''' search, and a null character is swallowed.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim codigoascii As Short = Asc(e.KeyChar)

        If codigoascii = 13 Then
            ' A blank box on Enter sends focus to Button4, which closes Panel7 and returns to the
            ' product field.
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If

            ' Exactly 15 characters goes to the add button; a serial of 12 characters shows the
            ' message and is cleared. Longer input keeps the focus set on the add button above.
            If TextBox21.Text.Trim.Length = 15 Then
                pbAgregarDsn.Focus()
            ElseIf TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 15 Then
                Mensajes("Verifique el número de serie")
                TextBox21.Text = ""
                TextBox21.Focus()
            End If
        End If


        If codigoascii = 42 Then
            ' When the transfer's destination branch equals TextBox2.Tag the search filters on the
            ' branch in TextBox1.Tag; otherwise it filters on the destination branch itself.
            If CodSucursalDestino = Val(TextBox2.Tag) Then
                MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA", _
                        "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "E.CODEQUIPO", "ESN", _
                        "Buscar ESN", "E.CODSUCURSAL = " & Val(TextBox1.Tag) & " AND E.ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            Else
                MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA", _
                       "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "E.CODEQUIPO", "ESN", _
                       "Buscar ESN", "E.CODSUCURSAL = " & Val(CodSucursalDestino) & " AND E.ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            End If

            ' "0" from the search means nothing was chosen, so the box keeps its contents;
            ' otherwise the chosen code goes to Tag and the ESN to Text.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox21.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox21.Text = MdBuscador.Campo_numero_tablas
            End If

            ' Marking the key handled keeps the asterisk from being typed into the box.
            e.Handled = True

        End If

        If codigoascii = 0 Then
            e.Handled = True
        End If


    End Sub


#End Region

End Class
End Namespace
