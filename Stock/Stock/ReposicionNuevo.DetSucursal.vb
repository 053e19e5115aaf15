' Builds and shows the per-branch replenishment detail for the ReposicionNuevo form. Each row of a
' branch query is loaded into the form's entry controls and turned into a row of an in-memory
' product table. For products with lots, it is also split across stock lots into rows of a second
' table. Both tables are built by the MakeTable methods and bound to two grids. The file also
' reads the stock on hand for the current product, keeps the sales day count in step with the two
' sales dates, moves focus between the filter fields, and switches which detail panel is visible.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

#Region "Detalle de Sucursal"
    ''' <summary>
    ''' Lists the query rows as grid rows. The entry controls carry each row's values into the
    ''' MakeDataSet calls, so whatever the user had in them is overwritten and cleared as this runs.
    ''' Only the product table's rows are cleared at the start.
    ''' </summary>
    Public Sub CargarReposicionDetSucursal()
        'Metodo con el cual se listan las sucursales que tengan defecto de la ultima sucursal
        detReposicionDetSucursal.Rows.Clear()
        ' dtDetSuc holds the query result for the whole date range and filters, while dtMigDetSuc
        ' holds the lots of one product at one branch and is reloaded per product.
        Dim dtDetSuc As DataTable
        Dim dtMigDetSuc As DataTable
        Dim dtFacMig As DataTable
        Dim TotArt As Decimal
        Dim CantPedido As Decimal
        Dim CantRep As Decimal
        Dim CantInt As Decimal
        Dim CantDim As Decimal
        ' TotArt is the quantity still asked of the current lot. TotHojVac is what remains after a
        ' lot ran short. TotMig is the running total placed across all lots of one product.
        Dim TotHojVac As Decimal
        Dim TotMig As Decimal
        Dim FechaVencimiento As String
        Dim LoteVenc As String
        Dim Linea As Integer
        Dim iz As Integer
        Dim i As Integer

        'Realizamos la consulta de sucursal
        dtDetSuc = JalvoTec.ReposicionDetSucursal(Fecha2.FechaCadena, Fecha4.FechaCadena, TextBox10.Text.Trim, TextBox11.Text.Trim, condicionesVentas)
        'Limpiamos el detalle
        LimpiarDetalle()
        Existencia = 0
        ' There is a Finally but no Catch, so an error on any row stops the loop and propagates.
        ' The grids are still rebound to the rows added so far.
        Try
            For Linea = 0 To dtDetSuc.Rows.Count - 1
                ' The product code and branch code go into the Tag properties, which are read back
                ' as the arguments of the lot query below.
                TextBox6.Tag = dtDetSuc.Rows(Linea).Item("CODPRODUCTO")
                TextBox6.Text = dtDetSuc.Rows(Linea).Item("CODIGOBARRA")
                TextBox7.Text = dtDetSuc.Rows(Linea).Item("PRODUCTO")
                TextBox14.Text = CDec(dtDetSuc.Rows(Linea).Item("MANEJAVENC"))
                TextBox15.Tag = dtDetSuc.Rows(Linea).Item("CODSUCURSAL")
                TxtMoneda11.Text = CDec(dtDetSuc.Rows(Linea).Item("STOCKDIAS"))
                ' _stockDias takes the text as it stands after TextoSQL has been applied to it
                ' once.
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                _stockDias = TxtMoneda11.Text
                TxtMoneda3.Text = CDec(dtDetSuc.Rows(Linea).Item("CANTIDADPEDIDO"))
                TxtMoneda4.Text = CDec(dtDetSuc.Rows(Linea).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dtDetSuc.Rows(Linea).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(dtDetSuc.Rows(Linea).Item("COSTOPROMEDIO"))
                ' The order total is quantity times last cost, rounded to Candecimales places; for
                ' example 12 units at 3.5 gives 42.
                TxtMoneda5.Text = Math.Round((CType(TxtMoneda3.Text, Double) * CDec(dtDetSuc.Rows(Linea).Item("COSTOULTIMO"))), Candecimales)
                TxtMoneda7.Text = CDec(dtDetSuc.Rows(Linea).Item("CANTSTOCK"))
                TxtMoneda10.Text = CDec(dtDetSuc.Rows(Linea).Item("PROMEDIOVTA"))
                TxtMoneda16.Text = CDec(dtDetSuc.Rows(Linea).Item("TRANSFERIBLE"))
                TxtMoneda17.Text = CDec(dtDetSuc.Rows(Linea).Item("CANTIDADVENTA"))

                ' TextoSQL runs on each amount only after all of them are filled, so the total
                ' above is computed from the text as first assigned.
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda16.TextoSQL(TxtMoneda16.Text)
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)

                ' Only a lot-managed, transferable product with a negative requested quantity is
                ' split across lots. Every other row gets just the product row.
                If CDec(dtDetSuc.Rows(Linea).Item("MANEJAVENC")) = 1 And CDec(dtDetSuc.Rows(Linea).Item("CANTIDADPEDIDO")) < 0 And CDec(dtDetSuc.Rows(Linea).Item("TRANSFERIBLE")) = 1 Then
                    TotMig = 0
                    CantInt = 0
                    TotHojVac = 0
                    ' The requested quantity is negative here, so it is flipped to a positive
                    ' amount to place; -10 gives 10.
                    TotArt = CDec(dtDetSuc.Rows(Linea).Item("CANTIDADPEDIDO")) * -1
                    ' Lots are consumed in the order this query returns them, and the last
                    ' argument is passed as 1.
                    dtMigDetSuc = JalvoTec.DsDetalleStkSucursalVencDesc(TextBox15.Tag, TextBox6.Tag, 1)
                    For iz = 0 To dtMigDetSuc.Rows.Count - 1
                        ' CantRep is zero on every pass, so the subtraction below leaves
                        ' CantPedido equal to the lot's CANTIDADAREPARTIR.
                        CantRep = 0
                        CantInt = 0
                        CantPedido = dtMigDetSuc.Rows(iz).Item("CANTIDADAREPARTIR")
                        FechaVencimiento = dtMigDetSuc.Rows(iz).Item("FECHAVCTO")
                        LoteVenc = dtMigDetSuc.Rows(iz).Item("LOTE")
                        CantPedido = CantPedido - CantRep
                        ' Lots with nothing to hand out add no row and leave the totals unchanged.
                        If CantPedido > 0 Then
                            ' After a lot ran short, the remainder, not the full requested
                            ' quantity, is what the next lot is asked for.
                            If TotHojVac > 0 Then
                                TotArt = TotHojVac
                            End If
                            CantDim = CantPedido
                            ' Trace for 10 requested with lots of 4, 3 and 5. The first lot gives
                            ' 4 and leaves 6. The second gives 3 and leaves 3. The third has 5, at
                            ' least 3, so it gives 3, and the total reaches 10.
                            If CantDim >= TotArt Then
                                MakeDataSetDetSucursalVenc(TotArt, FechaVencimiento, LoteVenc)
                                CantInt = CantInt + TotArt
                            Else
                                MakeDataSetDetSucursalVenc(CantDim, FechaVencimiento, LoteVenc)
                                CantInt = CantInt + CantDim
                                TotHojVac = TotArt - CantDim
                            End If
                            ' CantInt is reset for each lot, so TotMig grows only by this lot's
                            ' share.
                            TotMig = TotMig + CantInt
                            ' TotArt is reset to the full quantity so the check compares the
                            ' running total with the whole request. If the lots run out first, the
                            ' loop ends with less placed.
                            TotArt = CDec(dtDetSuc.Rows(Linea).Item("CANTIDADPEDIDO")) * -1
                            If TotMig = TotArt Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' MakeDataSetDetSucursal takes no arguments, so the row it adds comes from the
                ' controls just filled. LimpiarDetalle then clears them before the next query row.
                MakeDataSetDetSucursal()
                LimpiarDetalle()

            Next
        Finally
            ' This block runs even when a row fails, so both grids always show the current table
            ' contents.
            MakeDataStyleDetSucursal()
            dgDetSucursal.DataSource = detReposicionDetSucursal
            ' A non-empty table puts the grid cursor on its last row. An empty one drops the table
            ' styles and the binding, so the grid shows nothing instead of an empty styled table.
            If detReposicionDetSucursal.Rows.Count <> 0 Then
                i = detReposicionDetSucursal.Rows.Count - 1
                Dim Celda As New DataGridCell(i, 0)
                dgDetSucursal.CurrentCell = Celda
            Else
                dgDetSucursal.TableStyles.Clear()
                dgDetSucursal.DataSource = Nothing
            End If
            ' The lot grid gets the same treatment; its rows are added by
            ' MakeDataSetDetSucursalVenc during the split above.
            MakeDataStyleDetSucursalVenc()
            dgSucVenc.DataSource = detReposicionDetSucursalVenc
            If detReposicionDetSucursalVenc.Rows.Count <> 0 Then
                i = detReposicionDetSucursalVenc.Rows.Count - 1
                Dim Celda As New DataGridCell(i, 0)
                dgSucVenc.CurrentCell = Celda
            Else
                dgSucVenc.TableStyles.Clear()
                dgSucVenc.DataSource = Nothing
            End If
        End Try
        ' Focus returns to the product code field only when the load finished without an error.
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' The product grid's columns appear in the order of the Add calls, not of the declarations, so
    ''' Descripcion comes second. Only Lin and CodProducto are Int64 and Eliminar is Boolean; all
    ''' costs and quantities are kept as text.
    ''' </summary>
    Private Sub MakeTableDetSucursal()
        'Creando detalle de migraciones
        detReposicionDetSucursal = New DataTable("detReposicionDetSucursal")
        'creando las columnas
        Dim dcLinea As New DataColumn("Lin", GetType(System.Int64))
        Dim dsc2 As New DataColumn("Codigo", GetType(System.String))
        Dim dsc As New DataColumn("CodProducto", GetType(System.Int64))
        Dim dcDescripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim dsc5 As New DataColumn("CostoUltimo", GetType(System.String))
        Dim dsc9 As New DataColumn("CostoPromedio", GetType(System.String))
        Dim dsc4 As New DataColumn("VentaTotal", GetType(System.String))
        Dim StockCadena As New DataColumn("StockCadena", GetType(System.String))
        Dim PromVenta As New DataColumn("PromVenta", GetType(System.String))
        Dim dsc11 As New DataColumn("Cantidad", GetType(System.String))
        Dim dc6 As New DataColumn("TotalPedido", GetType(System.String))
        Dim dc5 As New DataColumn("Eliminar", GetType(System.Boolean))
        Dim dc9 As New DataColumn("StockDias", GetType(System.String))
        Dim dc10 As New DataColumn("Transferible", GetType(System.String))
        Dim dsc7 As New DataColumn("Saldo", GetType(System.String))
        Dim CodSuc As New DataColumn("CodSucursal", GetType(System.String))
        Dim NumSuc As New DataColumn("NumSucursal", GetType(System.String))
        Dim DescSuc As New DataColumn("DesSucursal", GetType(System.String))
        Dim MVenc As New DataColumn("ManejaVenc", GetType(System.String))
        'agregando columnas al detalle
        detReposicionDetSucursal.Columns.Add(dcLinea)
        detReposicionDetSucursal.Columns.Add(dcDescripcion)
        detReposicionDetSucursal.Columns.Add(dsc)
        detReposicionDetSucursal.Columns.Add(dsc2)
        detReposicionDetSucursal.Columns.Add(dsc5)
        detReposicionDetSucursal.Columns.Add(dsc9)
        detReposicionDetSucursal.Columns.Add(dsc4)
        detReposicionDetSucursal.Columns.Add(StockCadena)
        detReposicionDetSucursal.Columns.Add(PromVenta)
        detReposicionDetSucursal.Columns.Add(dsc11)
        detReposicionDetSucursal.Columns.Add(dc6)
        detReposicionDetSucursal.Columns.Add(dc5)
        detReposicionDetSucursal.Columns.Add(dc9)
        detReposicionDetSucursal.Columns.Add(dc10)
        detReposicionDetSucursal.Columns.Add(dsc7)
        detReposicionDetSucursal.Columns.Add(CodSuc)
        detReposicionDetSucursal.Columns.Add(NumSuc)
        detReposicionDetSucursal.Columns.Add(DescSuc)
        detReposicionDetSucursal.Columns.Add(MVenc)
    End Sub

    ''' <summary>
    ''' The lot table copies the product table's columns and adds FechaVcto and Lote. Its first
    ''' column is named Linea rather than Lin, which matters to any code or style that refers to it
    ''' by name.
    ''' </summary>
    Private Sub MakeTableDetSucursalVenc()
        'Creando detalle de migraciones
        detReposicionDetSucursalVenc = New DataTable("detReposicionDetSucursalVenc")
        'creando las columnas
        Dim dcLinea As New DataColumn("Linea", GetType(System.Int64))
        Dim dsc2 As New DataColumn("Codigo", GetType(System.String))
        Dim dsc As New DataColumn("CodProducto", GetType(System.Int64))
        Dim dcDescripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim dsc5 As New DataColumn("CostoUltimo", GetType(System.String))
        Dim dsc9 As New DataColumn("CostoPromedio", GetType(System.String))
        Dim dsc4 As New DataColumn("VentaTotal", GetType(System.String))
        Dim StockCadena As New DataColumn("StockCadena", GetType(System.String))
        Dim PromVenta As New DataColumn("PromVenta", GetType(System.String))
        Dim dsc11 As New DataColumn("Cantidad", GetType(System.String))
        Dim dc6 As New DataColumn("TotalPedido", GetType(System.String))
        Dim dc5 As New DataColumn("Eliminar", GetType(System.Boolean))
        Dim dc9 As New DataColumn("StockDias", GetType(System.String))
        Dim dc11 As New DataColumn("Transferible", GetType(System.String))
        Dim dsc7 As New DataColumn("Saldo", GetType(System.String))
        Dim CodSuc As New DataColumn("CodSucursal", GetType(System.String))
        Dim NumSuc As New DataColumn("NumSucursal", GetType(System.String))
        Dim DescSuc As New DataColumn("DesSucursal", GetType(System.String))
        Dim vce As New DataColumn("FechaVcto", GetType(System.String))
        Dim lt As New DataColumn("Lote", GetType(System.String))
        'agregando columnas al detalle
        detReposicionDetSucursalVenc.Columns.Add(dcLinea)
        detReposicionDetSucursalVenc.Columns.Add(dcDescripcion)
        detReposicionDetSucursalVenc.Columns.Add(dsc)
        detReposicionDetSucursalVenc.Columns.Add(dsc2)
        detReposicionDetSucursalVenc.Columns.Add(dsc5)
        detReposicionDetSucursalVenc.Columns.Add(dsc9)
        detReposicionDetSucursalVenc.Columns.Add(dsc4)
        detReposicionDetSucursalVenc.Columns.Add(StockCadena)
        detReposicionDetSucursalVenc.Columns.Add(PromVenta)
        detReposicionDetSucursalVenc.Columns.Add(dsc11)
        detReposicionDetSucursalVenc.Columns.Add(dc6)
        detReposicionDetSucursalVenc.Columns.Add(dc5)
        detReposicionDetSucursalVenc.Columns.Add(dc9)
        detReposicionDetSucursalVenc.Columns.Add(dc11)
        detReposicionDetSucursalVenc.Columns.Add(dsc7)
        detReposicionDetSucursalVenc.Columns.Add(CodSuc)
        detReposicionDetSucursalVenc.Columns.Add(NumSuc)
        detReposicionDetSucursalVenc.Columns.Add(DescSuc)
        detReposicionDetSucursalVenc.Columns.Add(vce)
        detReposicionDetSucursalVenc.Columns.Add(lt)
    End Sub

#End Region
    ''' <summary>
    ''' Puts the stock on hand into TxtMoneda9 for the product in TextBox6.Tag at the branch in
    ''' TextBox1.Tag. This is a different branch field from the TextBox15.Tag used by the lot split.
    ''' </summary>
    Public Sub CargarExistencia()
        Dim Exist As String
        ' The product's MANEJAVENC value picks the source: 1 reads the per-lot table, any other
        ' value reads the plain branch stock.
        If Principal.funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, Principal.EmpCodigo) = 1 Then
            ' Style 103 renders the expiry as dd/mm/yyyy, and Substring(3, 7) of a dd/mm/yyyy text
            ' is mm/yyyy. The LIKE therefore sums lots expiring in that month and year.
            ' Fecha3.Text must be at least 10 characters or Substring throws, and its quotes are
            ' doubled before being joined into the SQL.
            Exist = Principal.funcion.ExecuteScalar("SELECT SUM(CANTIDAD) AS EXIST FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & CLng(TextBox6.Tag) & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7).Replace("'", "''") & "' AND CODSUCURSAL = " & CLng(TextBox1.Tag) & "")
        Else
            ' Without lots the whole branch quantity is summed, with no date filter.
            Exist = Principal.funcion.ExecuteScalar("SELECT SUM(CANTIDAD) AS EXIST FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CLng(TextBox6.Tag) & " AND CODSUCURSAL = " & CLng(TextBox1.Tag) & "")
        End If
        TxtMoneda9.Text = Exist
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
    End Sub
    ''' <summary>
    ''' Writes the day count between the sales dates into TextBox12; for example the 1st to the 31st
    ''' of the same month gives 30. A start date after the end date gives a negative count, which is
    ''' written as is. Zero is rejected and focus returns to the end date. If only one date is
    ''' filled, the user is sent back to the start date.
    ''' </summary>
    Private Sub Fecha4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.Validated
        Dim numDias As Integer
        If Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            numDias = DateDiff("d", Fecha2.FechaCadena, Fecha4.FechaCadena)
            If numDias = 0 Then
                MsgBox("Debe de haber por lo menos un dia de venta")
                Fecha4.Focus()
            Else
                TextBox12.Text = numDias
            End If
        Else
            If Fecha2.FechaCadena <> "" Or Fecha4.FechaCadena <> "" Then
                MsgBox("Debe ingresar Desde Fecha y Hasta Fecha, de Venta")
                Fecha2.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same day count as Fecha4_Validated, so editing the start date also refreshes it. The
    ''' missing-date message shows here only for an empty start date beside an end date, so moving
    ''' on from the start date to the still empty end date is not stopped.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Dim numDias As Integer
        If Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            numDias = DateDiff("d", Fecha2.FechaCadena, Fecha4.FechaCadena)
            If numDias = 0 Then
                MsgBox("Debe de haber por lo menos un dia de venta")
                Fecha4.Focus()
            Else
                TextBox12.Text = numDias
            End If
        Else
            If Fecha2.FechaCadena = "" And Fecha4.FechaCadena <> "" Then
                MsgBox("Debe ingresar Desde Fecha y Hasta Fecha, de Venta")
                Fecha2.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Up and Down move focus along the filter fields in order: Fecha1, Fecha2, Fecha4, TextBox10,
    ''' TextBox11, TextBox9.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                Fecha4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves forward along the same order as the Down arrow, and a NUL character is marked
    ''' handled so the control ignores it.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha4.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Each button shows one of the four detail panels and hides the other three. None of these
    ''' three buttons shows PnDetSucVenc.
    ''' </summary>
    Private Sub cmdPositivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPositivo.Click
        PnPositivo.Visible = True
        PnNegativo.Visible = False
        PnDetSucursal.Visible = False
        PnDetSucVenc.Visible = False
    End Sub
    Private Sub cmdTransferir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTransferir.Click
        PnPositivo.Visible = False
        PnNegativo.Visible = True
        PnDetSucursal.Visible = False
        PnDetSucVenc.Visible = False
    End Sub
    Private Sub cmdDetSucursal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDetSucursal.Click
        PnPositivo.Visible = False
        PnNegativo.Visible = False
        PnDetSucursal.Visible = True
        PnDetSucVenc.Visible = False
    End Sub
End Class
End Namespace
