' Handles the price-percentage grid of the import purchase form and routes the action buttons,
' panels and grids shared with the purchase-order and expense details. Clicking a grid row stores
' its 1-based line number in Linea_3, Linea_4 or Linea_5 and loads that line into the editors; for
' percentages this also sets EstadoDetalle5 to 2, which AgregarPorcentaje reads when it checks for
' duplicates. EliminarPorcentajePrecio deletes the row at Linea_5, renumbers Lin and leaves edit
' mode. Option Compare Text makes the string comparisons here case-insensitive, so "mayorista" and
' "MAYORISTA" count as the same customer type.
Option Compare Text

Namespace stock
Partial Public Class ComprasImportacion
    Inherits System.Windows.Forms.Form

#Region "DATAGRIDSTYLE"

    ''' <summary>
    ''' Validates the customer type and percentage, rejects a type already in the grid, then
    ''' rebuilds the dataset and style and moves the grid to its last row.
    ''' </summary>
    Public Sub AgregarPorcentaje()
        If TextBox18.Text = "" Then
            Mensaje("Ingrese un tipo de Cliente")
            TextBox18.Focus()
            Exit Sub
        End If
        If TxtMoneda22.Text = "" Then
            Mensaje("Ingrese un porcentaje")
            TxtMoneda22.Focus()
            Exit Sub
        End If
        ' Val reads only leading digits, so text such as "abc" also gives 0 and is rejected here
        ' along with an explicit zero.
        If Val(TxtMoneda22.Text) = 0 Then
            Mensaje("El porcentaje no puede ser 0")
            TxtMoneda22.Focus()
            Exit Sub
        End If

        ' While a loaded line is being edited (EstadoDetalle5 = 2) that line is left out of the
        ' duplicate check, because its own TIPOCLIENTE would match itself.
        For Fila = 0 To detPorcentajePrecio.Rows.Count - 1
            If (EstadoDetalle5 <> 2 OrElse Fila <> Linea_5 - 1) AndAlso detPorcentajePrecio.Rows(Fila).Item("TIPOCLIENTE") = TextBox18.Text Then
                Mensaje("Este tipo de Cliente ya ha sido ingresado")
                ' A duplicate also calls AgregarNuevoPorcentaje before leaving, unlike the three
                ' validation failures above, which keep the typed values and only move focus.
                AgregarNuevoPorcentaje()
                Exit Sub
            End If
        Next

        ' The style is rebuilt and the grid rebound after the dataset, so the grid shows the
        ' current table before the cursor is moved.
        MakeDataSetPorcentajePrecio()
        MakeDataStylePorcentajePrecio()
        dgPorcentajePrecio.DataSource = myDataSet5.Tables("detPorcentajePrecio")

        Dim Linea As Integer
        Linea = detPorcentajePrecio.Rows.Count - 1
        ' Row index is Count - 1 and column 0; with 3 rows the current cell becomes (2, 0), the
        ' last line.
        Dim ChangedCell As New DataGridCell(Linea, 0)
        dgPorcentajePrecio.CurrentCell = ChangedCell  'then select it
        AgregarNuevoPorcentaje()

    End Sub


    ''' <summary>
    ''' Asks for confirmation, deletes the line picked in the grid, renumbers the rest and rebinds
    ''' or clears the grid.
    ''' </summary>
    Private Sub EliminarPorcentajePrecio()

        ' Linea_5 = 0 means no line has been clicked, so the prompt is skipped and only the grid
        ' refresh below runs.
        If Linea_5 <> 0 Then

            Dim Mens As New frmMensaje
            Mens.lblMensaje.Text = "Desea eliminar este Porcentaje?"
            Mens.ShowDialog()

            If Mens.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim dtEliminar As DataSet = New DataSet
                Dim fila As Integer = Linea_5 - 1
                ' Linea_5 is cleared before the delete, so even if Delete throws, another delete
                ' needs a fresh click on a row.
                Linea_5 = 0

                Try
                    detPorcentajePrecio.Rows(fila).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!")
                End Try

                For i = 0 To detPorcentajePrecio.Rows.Count - 1
                    detPorcentajePrecio.Rows(i)("Lin") = i + 1
                Next

                ' Leaving edit mode means the next add checks every row for duplicates again.
                EstadoDetalle5 = 0

            Else
                ' On "No" only the highlight is removed; Linea_5 keeps its value, so a later
                ' delete still targets that line.
                dgPorcentajePrecio.UnSelect(dgPorcentajePrecio.CurrentRowIndex)
            End If

            Mens.Dispose()

        End If

        ' With rows left the grid is rebound and moved to the last row; when the table is empty
        ' the styles are cleared and the grid unbound so it shows nothing.
        If detPorcentajePrecio.Rows.Count <> 0 Then
            dgPorcentajePrecio.DataSource = myDataSet5.Tables("detPorcentajePrecio")
            Dim Linea As Integer
            Linea = detPorcentajePrecio.Rows.Count - 1
            Dim ChangedCell As New DataGridCell(Linea, 0)
            dgPorcentajePrecio.CurrentCell = ChangedCell  'then select it
        Else
            dgPorcentajePrecio.TableStyles.Clear()
            dgPorcentajePrecio.DataSource = Nothing
        End If

        AgregarNuevoPorcentaje()

    End Sub


    ''' <summary>
    ''' Copies the line at Linea_5 into the editors: the code goes into TextBox18.Tag, the visible
    ''' type into TextBox18.Text and the description into Label48.
    ''' </summary>
    Private Sub CargarLineaPorcentajePrecio()

        TextBox18.Tag = detPorcentajePrecio.Rows(Linea_5 - 1)("CodTipoCliente")
        TextBox18.Text = detPorcentajePrecio.Rows(Linea_5 - 1)("TipoCliente")
        Label48.Text = detPorcentajePrecio.Rows(Linea_5 - 1)("DesTipoCliente")
        Dim Porcentaje As Decimal = detPorcentajePrecio.Rows(Linea_5 - 1)("Porcentaje")
        ' The Decimal is passed as a string through TxtMoneda22.TextoSQL instead of being assigned
        ' to Text.
        TxtMoneda22.TextoSQL(CStr(Porcentaje))
        TextBox18.Focus()
        ' Edit mode makes AgregarPorcentaje leave this line out of its duplicate check.
        EstadoDetalle5 = 2

    End Sub
#End Region


#Region "PANELES"

    '######### ACCIONES

    Private Sub pbActualizarOrdenCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarOrdenCompra.Click
        AgregarOrdenCompra()
    End Sub

    Private Sub pbEliminarOrdenCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarOrdenCompra.Click
        EliminarOrdenCompra()
    End Sub

    Private Sub pbActualizarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarGasto.Click
        AgregarGastoCompra()
    End Sub

    Private Sub pbEliminarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarGasto.Click
        EliminarGastoCompra()
    End Sub

    Private Sub pbActualizarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarPorcentaje.Click
        AgregarPorcentaje()
    End Sub

    Private Sub pbEliminarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarPorcentaje.Click
        EliminarPorcentajePrecio()
    End Sub


    '###########################
    Private Sub pbActualizarOrdenCompra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarOrdenCompra.GotFocus
        ' Tabbing onto an action button runs the same add as clicking it.
        AgregarOrdenCompra()
    End Sub
    Private Sub pbActualizarGasto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarGasto.GotFocus
        AgregarGastoCompra()
    End Sub
    Private Sub pbActualizarPorcentaje_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarPorcentaje.GotFocus
        AgregarPorcentaje()
    End Sub


    '################################################################################################ PANELES
    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged

        ' When a panel closes, focus returns to cmdGrabar if saving is enabled, otherwise to
        ' cmdNuevo.
        If Panel3.Visible = False Then
            If cmdGrabar.Enabled = True Then
                Me.cmdGrabar.Focus()
                ' GroupBox2 stays disabled while detOrdenCompra has lines and is enabled again
                ' once it is empty.
                If detOrdenCompra.Rows.Count <> 0 Then
                    GroupBox2.Enabled = False
                Else
                    GroupBox2.Enabled = True
                End If
            Else
                Me.cmdNuevo.Focus()
            End If
        Else
            ' Showing a panel calls MostrarDataGrid with that panel's grid number: 1 for Panel3, 2
            ' for Panel4, 3 for Panel5.
            MostrarDataGrid(1)
        End If

    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged

        If Panel4.Visible = False Then
            If cmdGrabar.Enabled = True Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdNuevo.Focus()
            End If
        Else
            MostrarDataGrid(2)
        End If

    End Sub

    Private Sub Panel5_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel5.VisibleChanged

        If Panel5.Visible = False Then
            If cmdGrabar.Enabled = True Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdNuevo.Focus()
            End If
        Else
            MostrarDataGrid(3)
        End If

    End Sub


    '#########################
    Private Sub dgOrdenCompra_MouseUp(sender As Object, e As MouseEventArgs) Handles dgOrdenCompra.MouseUp
        With sender
            Try
                ' HitTest turns the mouse position into a grid row; column 0 of that row holds the
                ' line number.
                Dim myHitTestInfo As DataGrid.HitTestInfo = CType(sender, DataGrid).HitTest(e.X, e.Y)
                ' A click outside the rows gives Row -1, so Item throws before Linea_3 is assigned
                ' and the empty Catch keeps the previous selection.
                Linea_3 = dgOrdenCompra.Item(myHitTestInfo.Row, 0)
                dgOrdenCompra.Select(myHitTestInfo.Row)

                CargarLineaOrdenCompra()

            Catch
            Finally
            End Try
        End With
    End Sub
    Private Sub dgGastoCompra_MouseUp(sender As Object, e As MouseEventArgs) Handles dgGastoCompra.MouseUp
        With sender
            Try
                Dim myHitTestInfo As DataGrid.HitTestInfo = CType(sender, DataGrid).HitTest(e.X, e.Y)
                Linea_4 = dgGastoCompra.Item(myHitTestInfo.Row, 0)
                dgGastoCompra.Select(myHitTestInfo.Row)

                CargarLineaGastoCompra()

            Catch
            Finally
            End Try
        End With
    End Sub


    Private Sub dgPorcentajePrecio_MouseUp(sender As Object, e As MouseEventArgs) Handles dgPorcentajePrecio.MouseUp
        With sender
            Try
                Dim myHitTestInfo As DataGrid.HitTestInfo = CType(sender, DataGrid).HitTest(e.X, e.Y)
                ' Same pattern as the order grid: Linea_5 receives the clicked line number, and
                ' CargarLineaPorcentajePrecio switches to edit mode.
                Linea_5 = dgPorcentajePrecio.Item(myHitTestInfo.Row, 0)
                dgPorcentajePrecio.Select(myHitTestInfo.Row)

                CargarLineaPorcentajePrecio()

            Catch
            Finally
            End Try
        End With
    End Sub

#End Region


    Private Sub cmdConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsulta.Click
        VerConsulta()
    End Sub


    Private Sub BuscarProductos()
        Dim Cantidad As String = ""
        Cantidad = TxtMoneda1.Text
        Cantidad = Cantidad.Replace(".", "")
        Cantidad = Cantidad.Replace(",", ".")

        If Cantidad = "0" Then
            Cantidad = "1"
        End If

        ' Searches PRODUCTOS by description, code and barcode; only the first four arguments are
        ' filled.
        Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", _
                            "", "", "", "", "", "", "", _
                            "", "", "", "", "", "", "")
        ' The number and description are copied into TextBox9 and TextBox10 only when
        ' Campo_clave_tablas is nonzero.
        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub


    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtMoneda23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda23.TextChanged

    End Sub

    Private Sub TxtMoneda10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda10.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub


    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub Label38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label38.Click

    End Sub

    Private Sub Label51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label51.Click

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub


    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

End Class

End Namespace
