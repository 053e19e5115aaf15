' Loads a sale or a transfer order into this delivery form and wires up its buttons and keyboard
' behaviour. AsignarDataBindsBuscar fetches the header for the number in TextBox1 into
' dsMoverVentas, binds it to the header controls, then calls CargarDetalle. The detail loaders
' read rows one at a time through the shared reader dr, copy each row into the line-editor
' controls, and append it to a table in myDataSet before binding the grids. KeyDown handlers chain
' arrow-key focus between fields, and KeyPress handlers filter characters and open lookups on an
' asterisk. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Imports FacturacionElectronica
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

#Region "Buscar"
    ''' <summary>
    ''' Looks up by the number typed in TextBox1, not by parametro_busqueda. Each binding path has
    ''' the form "Table.COLUMN", so the fetched DataSet must hold a table named Table with these
    ''' columns. Text carries the visible number and Tag carries the internal code.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' Val reads leading digits only, so "12A" queries 12 and non-numeric text queries 0.
        dsMoverVentas = sentEntregaMercaderia.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))

        ' Runs between the header bindings and the seller bindings, so canDecimales is set from
        ' the currency number already in TextBox11.
        DecimalMoneda()

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        ' Called a second time, after every binding above has already filled its control with the
        ' first row.
        LimpiarDatabinds()

        ' Detail lines are loaded only after the header, because CargarDetalle also reads
        ' TextBox1, TextBox17 and TextBox43.
        CargarDetalle()
        TextBox17.ReadOnly = False
        TextBox17.Enabled = True

    End Sub
#End Region

#Region "Funciones"
    ''' <summary>
    ''' Uses the line-editor controls as a staging buffer. Each reader row is written into them,
    ''' MakeDataSet appends their contents as a row, and limpiarDetalle empties them for the next
    ''' row. MakeTable and MakeTableDetVenta must run before the loop because MakeDataSet writes
    ''' into the tables they create.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet

        dr = sentEntregaMercaderia.drDetalleVentas(Val(TextBox1.Text))
        MakeTable()
        MakeTableDetVenta()
        Try

            While dr.Read()

                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox12.Text = dr("CODENTREGA")
                ' The product code comes from the barcode just placed in TextBox9, so this lookup
                ' must follow that assignment.
                Dim codpro = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo, True)
                TxtMoneda3.Text = dr("CANTIDADVENTA")
                TxtMoneda2.Text = dr("CANTIDADENTREGADA")
                ' The pending sale quantity and the preparation-order quantity are computed per
                ' product for the sale in TextBox1. The order query also uses TextBox43.
                TxtMoneda4.Text = sentEntregaMercaderia.Entrega_Ventas(codpro, TextBox1.Text)
                TxtMoneda14.Text = sentEntregaMercaderia.Entrega_OrdenPreparacion(codpro, TextBox1.Text, TextBox43.Text.Trim)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                ' Sales have no order quantity, so this column is always zero here, unlike in
                ' CargarDetalleOrdenTransfer.
                TxtMoneda13.TextoSQL("0")
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                TextBox8.Text = sentEntregaMercaderia.Entrega_Suc(codpro, TextBox1.Text)
                ' If no branch is recorded for the product's deliveries, the line falls back to
                ' the header branch in TextBox17.
                If TextBox8.Text = "" Then
                    TextBox8.Text = TextBox17.Text
                End If

                TxtMoneda11.Text = dr("ULTIMOCOSTO")
                TxtMoneda12.Text = dr("COSTOPROMEDIO")

                MakeDataSet()
                limpiarDetalle()
            End While

        Finally
            ' The Finally block closes the reader and binds the grids even when a row read throws.
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try

                ' In a single-line If, every colon-separated statement after Else belongs to the
                ' Else branch. So an empty table both clears the grid's styles and unbinds it.
                If detEntrega.Rows.Count <> 0 Then dgDetalle.DataSource = myDataSet.Tables("detEntrega") Else dgDetalle.TableStyles.Clear() : dgDetalle.DataSource = Nothing
                If detEntregaDetVentas.Rows.Count <> 0 Then dgDetVentas.DataSource = myDataSet.Tables("detEntregaDetVentas") Else dgDetVentas.TableStyles.Clear() : dgDetVentas.DataSource = Nothing
            Catch ex As Exception
                ' Binding errors are shown to the user rather than passed to the caller.
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same staging pattern as CargarDetalle, but for a transfer order filtered by the code in
    ''' TextBox38.Tag. Delivered and pending quantities are adjusted by the ordered amount.
    ''' </summary>
    Sub CargarDetalleOrdenTransfer()
        limpiarDetalle()
        myDataSet = New DataSet

        dr = sentEntregaMercaderia.drDetalleOrdenTransfer(Val(TextBox1.Text), TextBox38.Tag)
        MakeTable()
        MakeTableDetVenta()
        Try
            ' Declared once outside the loop and overwritten on every row.
            Dim cantentrega, cantingresada, entrega As Decimal
            Dim codpro As String
            While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox12.Text = dr("CODENTREGA")
                codpro = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo, True)
                TxtMoneda3.Text = dr("CANTIDADVENTA")
                cantingresada = dr("CANTIDADENTREGADA")
                cantentrega = dr("CANTIDADORDEN")
                ' The delivered figure includes what this order moves. For example,
                ' CANTIDADENTREGADA 3 and CANTIDADORDEN 5 show 8.
                TxtMoneda2.Text = cantentrega + cantingresada
                entrega = sentEntregaMercaderia.Entrega_Ventas(codpro, TextBox1.Text)
                ' Pending is the sale's outstanding quantity minus the ordered amount. For
                ' example, 10 outstanding and 5 ordered show 5.
                TxtMoneda4.Text = entrega - cantentrega
                TxtMoneda13.Text = dr("CANTIDADORDEN")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda11.Text = dr("ULTIMOCOSTO")
                TxtMoneda12.Text = dr("COSTOPROMEDIO")

                MakeDataSet()
                limpiarDetalle()
            End While

        Finally
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try

                If detEntrega.Rows.Count <> 0 Then dgDetalle.DataSource = myDataSet.Tables("detEntrega") Else dgDetalle.TableStyles.Clear() : dgDetalle.DataSource = Nothing
                If detEntregaDetVentas.Rows.Count <> 0 Then dgDetVentas.DataSource = myDataSet.Tables("detEntregaDetVentas") Else dgDetVentas.TableStyles.Clear() : dgDetVentas.DataSource = Nothing
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Lists the earlier deliveries of the sale in TextBox1 for the branch in TextBox25.Tag. Only
    ''' MakeTableDetEntregas is built, since only the DetEntregaVentas grid is filled.
    ''' </summary>
    Sub CargarDetalleVenta()
        limpiarDetalleEnt()
        myDataSet = New DataSet

        dr = sentEntregaMercaderia.drTotalVentas(EmpCodigo, TextBox1.Text, TextBox25.Tag)
        MakeTableDetEntregas()
        Try
            Dim cantidad As String
            While dr.Read()
                TextBox28.Text = dr("CODENTREGA")
                TextBox27.Text = dr("DESSUCURSAL")
                TextBox27.Tag = dr("CODSUCURSAL")
                TextBox26.Text = dr("FECHAENTREGA")
                TextBox34.Text = dr("NUMREMISION")
                cantidad = dr("CANTIDAD")
                ' The quantity is read as text and its dots become commas, so "12.5" displays as
                ' "12,5".
                TxtMoneda9.Text = cantidad.Replace(".", ",")

                TextBox36.Text = dr("NUMREPARTO")
                MakeDataSetDetVenta()

                limpiarDetalleEntrega()
            End While

        Finally
            dr.Close()
            MakeDataStyleDetEntrega()
            Try

                If DetEntregaVentas.Rows.Count <> 0 Then dgDetEntregas.DataSource = myDataSet.Tables("DetEntregaVentas") Else dgDetEntregas.TableStyles.Clear() : dgDetEntregas.DataSource = Nothing
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
#End Region

#Region "Botones"
    ''' <summary>
    ''' After EntregaTotal, it takes the highest CODVENTA in VENTASENTREGA and copies that sale's
    ''' voucher type into TextBox3 and Label20. It then runs the TextBox30 validation directly, with
    ''' no sender or event args.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        EntregaTotal()
        Dim ultimocodigo As Long
        ultimocodigo = sentFuncion.Maximo("CODVENTA", "VENTASENTREGA")
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", ultimocodigo, EmpCodigo, True)
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo, True)
        Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo, True)
        TextBox3.Focus()
        TextBox30_Validated(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Finds the voucher type whose number is "CON" and reads its stamp number, enable flag and
    ''' validity dates into shared fields. Every exception is swallowed by the empty Catch blocks,
    ''' so the fields may keep earlier values.
    ''' </summary>
    Public Sub traerdatosempresa()
        Try
            Dim ultimocodigo As Integer
            ultimocodigo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "CON", EmpCodigo, True)
            ' A missing type only warns and clears TextBox3; execution continues and queries with
            ' code 0.
            If ultimocodigo = 0 Then
                Mensaje("No existe el tipo de comprobante " & (TextBox3.Text) & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If

            dr = sentdetpc.Ultimo(ultimocodigo, IpMaquina2, EmpCodigo, SucCodigo)
            Try
                ' If several rows come back, the values of the last row read remain.
                While dr.Read
                    Timbrado = dr("NROTIMBRADO")
                    Principal.HabTimbrado = dr("HABTIMBRADO")
                    iniciovigencia = dr("FECHAVALIDEZINICIO")
                    finvigencia = dr("FECHAVALIDEZFIN")
                End While
            Catch
            Finally
                dr.Close()
            End Try

        Catch
        End Try

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    ''' <summary>
    ''' Hides Panel2 and clears RadioButton1 before Eliminar runs.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Panel2.Visible = False
        RadioButton1.Checked = False
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
#End Region

#Region "Detalles"

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Volcar1 and Volcar2 swap visibility on hover, so only one of them shows at a time.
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
    ''' Every line-editor field calls MoverLinea with True when it gains focus and with False when
    ''' it loses it.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Reads the currency's DECIMALES setting for the number in TextBox11. A currency with 0 gets
    ''' canDecimales 0, and any other value gets CANDECIMALESIMPORTE.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, EmpCodigo, True)

        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Clicks are ignored unless saving is enabled, so a line can only be picked while editing.
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        Try
            Dim dgVentas As DataGrid
            dgVentas = sender
            ' Hit-tests the click point, takes column 0 of that row as Linea and loads the line
            ' into the editor. An exception from the cell lookup or from CargarLinea is swallowed
            ' by the empty Catch.
            Dim hti As DataGrid.HitTestInfo = dgVentas.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub
#End Region

#Region "KeyDown"
    ''' <summary>
    ''' The arrow keys walk focus through TextBox3, 4, 5, 6, 29, 30, 31, 32, 33, 37, 38 and 39. Some
    ''' Up targets skip back further, such as TextBox6 going to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox29.Focus()
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha hacia arriba
            Case Keys.Down 'Flecha hacia abajo
                TextBox2.Focus()
        End Select

    End Sub
    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus() 'Flecha hacia arriba
            Case Keys.Down : TextBox30.Focus() 'Flecha hacia abajo
        End Select
    End Sub
    Private Sub TextBox30_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox29.Focus() 'Flecha hacia arriba
            Case Keys.Down : TextBox31.Focus() 'Flecha hacia abajo
        End Select
    End Sub
    Private Sub TextBox31_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox30.Focus() 'Flecha hacia arriba
            Case Keys.Down : TextBox32.Focus() 'Flecha hacia abajo
        End Select
    End Sub
    Private Sub TextBox32_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox31.Focus() 'Flecha hacia arriba
            Case Keys.Down : TextBox33.Focus() 'Flecha hacia abajo
        End Select
    End Sub
    Private Sub TextBox33_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox32.Focus() 'Flecha hacia arriba
            Case Keys.Down : TextBox37.Focus() 'Flecha hacia abajo
        End Select
    End Sub
    Private Sub TextBox37_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox33.Focus() 'Flecha hacia arriba
            ' Setting e.Handled stops the control from also processing the arrow key itself.
            Case Keys.Down : TextBox38.Focus() : e.Handled = True 'Flecha hacia abajo
        End Select
    End Sub
    Private Sub TextBox38_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox38.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox37.Focus() : e.Handled = True
            Case Keys.Down : TextBox39.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' TextBox9 and TxtMoneda13 send focus to each other on either arrow key.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TxtMoneda13.Focus() : e.Handled = True 'Flecha hacia abajo
            Case Keys.Up
                TxtMoneda13.Focus() : e.Handled = True 'Flecha hacia arriba
        End Select
    End Sub
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
    End Sub
    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox9.Focus() : e.Handled = True 'Flecha hacia abajo
            Case Keys.Up
                TextBox9.Focus() : e.Handled = True 'Flecha hacia arriba
        End Select
    End Sub


    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown

        ' Delete asks for confirmation, and on Yes only shows a message.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If

    End Sub
#End Region

#Region "KeyPress"
    ''' <summary>
    ''' Any character not found in StringCadena is discarded by zeroing key and marking the event
    ''' handled. Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key), CompareMethod.Text) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                TextBox4.Focus()
            End If
        End If

        ' An asterisk opens the voucher-type lookup, and the asterisk itself is discarded. It only
        ' reaches this check if StringCadena contains "*", because otherwise key was already
        ' zeroed. A returned key of 0 means nothing was chosen.
        If key = 42 Then 'Buscar con asterisco
            buscar_tabla_ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox6.Focus()

        End If
        ' Opens a lookup over VENTAS showing the date as dd/mm/yyyy (style 103) and a label such
        ' as "123 - CONTADO". The chosen CODVENTA goes to Tag and the trimmed sale number goes to
        ' Text.
        If key = 42 Then 'Buscar con asterisco
            Dim dsComprador As New DataSet
            buscar_tabla_ultimo("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Ventas", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo, True)
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' Inserts a slash before a digit typed at length 2 or 5. For example, typing 1,5,0 gives
        ' "15/0", building a dd/mm/yyyy date.
        If key >= 48 And key <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")
        If key = Keys.Enter Then
            TextBox6.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Filters characters against StringCadena like TextBox3 does. Enter jumps to TextBox32, while
    ''' the Down arrow goes to TextBox29.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key), CompareMethod.Text) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                TextBox32.Focus()
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub

#End Region
End Class


End Namespace
