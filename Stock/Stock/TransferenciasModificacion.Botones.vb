' Manages the transfer edit form's record actions: browsing saved transfers, loading a transfer's
' header and detail lines, deleting a whole transfer or one detail line, and the toolbar and hover
' handlers that start them. dtCodigo holds the list of transfer codes, and its current position
' chooses which transfer is shown. AsignarDataBinds uses that code to fetch dtDescripcion, copy
' the header into the controls through temporary bindings and then refill the detail, serial-range
' and simcard grids. The CargarDatos flag makes VerificarDatos reload the code list, so anything
' that changes the set of transfers must set it before calling VerificarDatos. Deleting a detail
' line also removes the card, simcard and Dsn rows for the same product and renumbers what is
' left.
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms.ColorPicker
Imports CrystalDecisions.CrystalReports.Engine
Imports Stock.Reportes
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing


Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Deletes the transfer whose code is in TextBox8, which does nothing when that box is empty.
    ''' Before asking for confirmation it runs four checks in order: a generated accounting entry,
    ''' then invoiced TPY, simcard and equipment rows. A positive result from funcion.Maximo counts
    ''' as a match and stops the delete with its own message.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox8.Text.Trim.Length <> 0 Then
            Dim Asientomovi As Long

            ' Val turns the code text into a number, so text that is not numeric queries code 0
            ' rather than raising an error.
            Asientomovi = funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(Me.TextBox8.Text.Trim) & " ")

            If Asientomovi > 0 Then
                Mensajes("Este transferencia no se puede eliminar porque ya fue generado el asiento correspondiente")
            Else
                ' Only stock rows with ESTADO = 1 and a non-null CODVENTA count as invoiced here.
                ' The same filter is used for the simcard and equipment checks below.
                If funcion.Maximo("CODTPY", "TPYSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
                    Mensajes("La Transferencia contiene algunos TPY`S que ya fueron Facturados...")
                Else
                    If funcion.Maximo("CODSIMCARD", "SIMCCARDSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
                        Mensajes("La Transferencia contiene algunos Simcard que ya fueron Facturados...")
                    Else
                        If funcion.Maximo("CODEQUIPO", "EQUIPOSSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
                            Mensajes("La Transferencia contiene algunos Equipos que ya fueron Facturados...")
                        Else
                            If MsgBox("¿Desea eliminar el Comprobante? ", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
                                ' The detail table, branch tags, quotes, voucher tag, date and
                                ' transfer number all go to SentTransferencias.Eliminar together,
                                ' so the controls must still show the transfer being deleted when
                                ' this line runs.
                                If SentTransferencias.Eliminar(TextBox8.Text, detTransferencias, TextBox1.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase) Then
                                    Mensajes("Registro eliminado correctamente")
                                    ' Setting the flag before VerificarDatos makes it reload
                                    ' dtCodigo and rebind, so the deleted code drops out of the
                                    ' navigation list.
                                    CargarDatos = True
                                    limpiar()
                                    limpiarDetalle()
                                    VerificarDatos()
                                Else
                                    Mensajes("El registro no se ha eliminado")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Me.cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each navigation method clears EstadoDetalle, reloads the code list if it is marked stale,
    ''' moves the dtCodigo position and rebinds the header. The CurrencyManager clamps the position
    ''' to the valid range, so Siguiente on the last record and Anterior on the first record leave
    ''' the position where it is.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' With 5 codes this sets position 4. With an empty table it sets -1, which the
        ' CurrencyManager does not move to.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Does nothing unless CargarDatos is set. The flag is cleared after the reload, so later
    ''' navigation reuses the same list until the next change.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentTransferencias.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds every header binding for the current dtCodigo row. TextBox8 is bound first because
    ''' its text supplies the code used to fetch dtDescripcion.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox8.DataBindings.Add(New Binding("Text", dtCodigo, "CODTRANSFERENCIA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text.Trim), EmpCodigo)
        ' An empty code list leaves TextBox8 empty, so Val gives 0 and the method stops before
        ' binding the header or loading any detail.
        If Val(TextBox8.Text) = 0 Then
            Exit Sub
        End If
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
        Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "REFERENCIA"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ASR"))
        TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        ' ESTADO comes in as text through the binding, and only the exact value "1" ticks
        ' FlatCheckBox1.
        If TextBox10.Text = "1" Then
            FlatCheckBox1.Checked = True
        Else
            FlatCheckBox1.Checked = False
        End If
        ' DecimalMonedas runs before the quote fields are bound, so the currency boxes receive the
        ' quotes after their decimal setup is in place.
        DecimalMonedas()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        CodSucursalDestino = Val(TextBox2.Tag)
        ' Users at level 2 get the printer set up for the destination branch (TextBox2.Tag).
        ' Everyone else gets the printer for the origin branch (TextBox1.Tag). Both lookups are
        ' filtered by voucher type and this machine's IP.
        If UsuNivel = 2 Then
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        Else
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        End If

        ' Runs after every value has been pushed into the controls, so the steps below work on the
        ' loaded text instead of on live bindings.
        LimpiarDatabinds()
        ' Sends the bound quote text back through TextoSQL so that it is shown in the control's
        ' own number format.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        ' The detail grid reloads only when actualizaDetalle is set. The serial ranges, Dsn rows
        ' and simcards below are reloaded every time.
        If actualizaDetalle Then
            CargarDetalle()
        End If

        CargarRangoGenerados()
        CargarDsnBinds(0)
        CargarSimCardBinds()

    End Sub

    ''' <summary>
    ''' Repeats the AsignarDataBinds sequence except for the TextBox8 binding. The code must already
    ''' be in TextBox8 when this is called, because the lookup reads it from there.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text.Trim), EmpCodigo)
        ' A code of 0 ends the method here, before any header binding or detail load.
        If Val(TextBox8.Text) = 0 Then
            Exit Sub
        End If
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
        Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "REFERENCIA"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ASR"))
        TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        If TextBox10.Text = "1" Then
            FlatCheckBox1.Checked = True
        Else
            FlatCheckBox1.Checked = False
        End If
        DecimalMonedas()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        CodSucursalDestino = Val(TextBox2.Tag)
        If UsuNivel = 2 Then
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        Else
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        End If

        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        If actualizaDetalle Then
            CargarDetalle()
        End If

        CargarRangoGenerados()
        CargarDsnBinds(0)
        CargarSimCardBinds()

    End Sub

    ''' <summary>
    ''' Loads the detail lines of the transfer in TextBox8 by placing each database row in the entry
    ''' controls and letting MakeDataSet copy them into detTransferencias, clearing the entry
    ''' controls between rows.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        ' The reader stays open during the loop and is closed in the Finally block, so it is
        ' released even if a row cannot be converted.
        dr = SentTransferencias.drDetalle(Val(TextBox8.Text))
        detTransferencias.Rows.Clear()
        Try
            While dr.Read
                TextBox6.Text = dr("CODIGO")
                TextBox6.Tag = dr("CODPRODUCTO")
                TextBox7.Text = dr("DESCRIPCION")
                CodigoLinea.Text = dr("CODLINEA")
                TxtMoneda3.TextoSQL(dr("CANTIDAD"))
                Dim CantLista As Decimal
                ' Quantity and last cost are read back from the formatted controls so the line
                ' total uses the values as displayed. For example, a quantity of 3 and a cost of
                ' 12.50 give a total of 37.50 in TxtMoneda5.
                CantLista = TxtMoneda3.ValorDecimal

                TxtMoneda4.TextoSQL(dr("COSTOULTIMO"))
                Dim CostoUlti As Decimal
                CostoUlti = CDec(TxtMoneda4.Text)

                TxtMoneda5.TextoSQL(CantLista * CostoUlti)

                TextBox7.Tag = dr("CODMONEDA")
                TxtMoneda8.TextoSQL(dr("COSTOPROMEDIO"))
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                ' The product's currency (TextBox7.Tag) and both costs are set before these calls,
                ' so the quote conversion sees the values of the current row.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            ' The grid style is rebuilt even when the read fails, and the grid is then either
            ' bound with the last line selected or unbound when there are no lines.
            MakeDataStyle()
            Try
                If detTransferencias.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detTransferencias
                    ' DataGridCell takes the row first, so Count - 1 selects the last loaded line
                    ' in its first column.
                    Dim fila As New DataGridCell(detTransferencias.Rows.Count - 1, 0)
                    dgDetalle.CurrentCell = fila
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
            Me.cmdNuevo.Focus()
        End Try
    End Sub


    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        Nuevo()

    End Sub


    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

        Modificar()

    End Sub


    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        Grabar()


    End Sub


    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Nothing is reset unless the user answers Yes. A Yes cancels the edit, re-enables the
        ' panels and reports that the operation was cancelled.
        If MsgBox("¿Desea Cancelar la Carga del Comprobante? ", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
            Cancelar()
            HabilitarPaneles()
            Mensajes("Operación Cancelada...")
        End If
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


    ''' <summary>
    ''' Writes the marker "linea" into txtFocus and focuses it, leaving the next step to whatever
    ''' handles that control.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub


    ''' <summary>
    ''' Removes the selected detail line. Linea is the 1-based number of that line, and 0 means no
    ''' line is selected. The card and Dsn serials linked to the line are checked before any row is
    ''' deleted.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim Control As Integer
        Dim j As Long
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar el detalle del comprobante? ", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
                Control = Me.Linea - 1
                Try
                    Dim dtvalidadDisponibilidadEliminar As New DataTable
                    dtvalidadDisponibilidadEliminar.Rows.Clear()

                    If detTransferencias.Rows(Control)("CodLinea") = CodLineaTarjeta Then
                        ' The availability lookup returns two rows, and for card lines (flag 0)
                        ' the delete is blocked when their CANTIDAD values differ. For example, 10
                        ' against 8 means two serials are no longer available.
                        dtvalidadDisponibilidadEliminar = SentTransferencias.VerificarDisponibilidadParaEliminar(Val(TextBox6.Tag), Val(TextBox8.Text), 0)
                        If dtvalidadDisponibilidadEliminar.Rows(0)("CANTIDAD") <> dtvalidadDisponibilidadEliminar.Rows(1)("CANTIDAD") Then
                            Mensajes("Las Series de Tarjetas ya no estan disponibles, no es posible eliminar. Verifique si desea cambiar por otra serie")
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If
                    If detTransferencias.Rows(Control)("CodLinea") = CodLineaDsn Then
                        dtvalidadDisponibilidadEliminar = SentTransferencias.VerificarDisponibilidadParaEliminar(Val(TextBox6.Tag), Val(TextBox8.Text), 1)
                        ' For Dsn lines (flag 1) the delete is also blocked when the first count
                        ' is 0.
                        If dtvalidadDisponibilidadEliminar.Rows(0)("CANTIDAD") <> dtvalidadDisponibilidadEliminar.Rows(1)("CANTIDAD") Or dtvalidadDisponibilidadEliminar.Rows(0)("CANTIDAD") = 0 Then
                            Mensajes("Algunos equipos ya no estan disponibles, no es posible eliminar. Verifique si desea cambiar por otra serie")
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If

                    ' Linea is cleared before the row is removed, so later code sees no line
                    ' selected.
                    Linea = 0

                    detTransferencias.Rows(Control).Delete()

                    ' The view shows only the current product's card ranges. Deleting from a
                    ' DataView removes the row from the table and shifts the rest down.
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                    For j = 0 To detTarjeta.DefaultView.Count - 1
                        If j <= detTarjeta.DefaultView.Count - 1 Then
                            detTarjeta.DefaultView.Delete(j)
                            ' After each delete, j is stepped back so the next pass deletes index
                            ' 0 again. The loop ends through the Exit For once the filtered view
                            ' is empty.
                            j -= 1
                        Else : Exit For
                        End If
                    Next
                    ' The filter is cleared so the renumbering below covers every remaining card
                    ' range.
                    detTarjeta.DefaultView.RowFilter = ""
                    If detTarjeta.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                        detTpy.Rows.Clear()
                        dgTpy.DataSource = Nothing
                    Else
                        detTpy.Rows.Clear()
                        ' Control is reused here as a 0-based index. Each remaining range gets Lin
                        ' = index + 1, and its TPY rows are rebuilt from the origin branch
                        ' (TextBox1.Tag), because detTpy was emptied just before.
                        For Control = 0 To detTarjeta.Rows.Count - 1
                            detTarjeta.Rows(Control)("Lin") = Control + 1
                            CargarTarjetas(detTarjeta.Rows(Control)("CodProducto"), detTarjeta.Rows(Control)("DesdeCodigo"), detTarjeta.Rows(Control)("HastaCodigo"), detTarjeta.Rows(Control)("Cantidad"), TextBox1.Tag)
                        Next
                    End If



                    ' Simcard rows for the same product are removed the same way, and the rows
                    ' left are renumbered from 1.
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                    For j = 0 To detSimcard.DefaultView.Count - 1
                        If j <= detSimcard.DefaultView.Count - 1 Then
                            detSimcard.DefaultView.Delete(j)
                            j -= 1
                        Else : Exit For
                        End If
                    Next

                    detSimcard.DefaultView.RowFilter = ""

                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        For Control = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(Control)("Lin") = Control + 1
                        Next
                    End If

                    ' Dsn rows for the same product are removed the same way and renumbered.
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                    For j = 0 To detDsn.DefaultView.Count - 1
                        If j <= detDsn.DefaultView.Count - 1 Then
                            detDsn.DefaultView.Delete(j)
                            j -= 1
                        Else : Exit For
                        End If
                    Next


                    detDsn.DefaultView.RowFilter = ""
                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For Control = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(Control)("Lin") = Control + 1
                        Next
                    End If

                Catch ex As Exception
                    ' Any error in the steps above, for example a Linea beyond the last row, is
                    ' shown to the user, and the totals are still recalculated.
                    MsgBox(ex.ToString())
                    Mensajes("Seleccione una linea!")
                End Try
                EstadoDetalle = 0
                MakeTotales()

                ' Once no detail lines remain, the currency and both quote fields become editable
                ' again.
                If detTransferencias.Rows.Count = 0 Then
                    TextBox5.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                    TxtMoneda2.ReadOnly = False

                End If
            Else
                ' Answering No deselects the grid row and returns focus to the product code.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            limpiarDetalle()
        End If
        ' Whichever branch ran, the grid is rebound with its last line selected, or unbound when
        ' the table is empty.
        If detTransferencias.Rows.Count <> 0 Then
            dgDetalle.DataSource = detTransferencias
            Dim fila As New DataGridCell(detTransferencias.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = fila
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub


    ''' <summary>
    ''' Each image pair is swapped to give a hover effect: moving the mouse over the first image
    ''' shows the second, and leaving the second restores the first.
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


    ''' <summary>
    ''' Every detail entry box calls MoverLinea with True when it gets focus and with False when it
    ''' loses it.
    ''' </summary>
    Private Sub TextBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub Txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub Txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub Txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub


    Private Sub TextBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.LostFocus
        MoverLinea(sender, False)
    End Sub


    Private Sub TextBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.LostFocus
        MoverLinea(sender, False)
    End Sub


    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub


    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub


End Class
End Namespace
