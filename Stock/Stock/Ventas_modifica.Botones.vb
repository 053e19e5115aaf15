' Manages the sale-editing form's detail lines, save checks and toolbar buttons. CargarDetalle
' reloads the lines from the database and binds the grid. cmdGrabar_Click validates the header,
' the voucher dates, the ESN and SIM detail and the credit limit before saving or opening the
' first-due-date panel. EliminarDetalle removes one line and every card, SIM and ESN row for the
' same product. These methods share the detVentas, detTarjeta, detSimcard and detDsn tables, the
' 1-based Linea index and the product code kept in TextBox9.Tag. The remaining handlers pass
' navigation buttons to form methods or swap hover images.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports System.Management
Imports System.Security.Cryptography

Namespace Stock
    Partial Public Class Ventas_modifica
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Reads the detail rows for the sale number in TextBox1 and loads each one into the
        ''' line-entry controls. MakeDataSet is called per row, then the grid is bound and focus
        ''' goes to the modify button. Val turns empty or non-numeric text into 0, so such input
        ''' queries sale 0.
        ''' </summary>
        Public Sub CargarDetalle()
            ' Clears the entry controls first so values left from an earlier line cannot mix into
            ' the first row read.
            limpiarDetalle()
            dr = sentVentas.drDetalle(Val(TextBox1.Text))

            ' Runs once before the read loop, so it comes ahead of every MakeDataSet call made for
            ' the rows.
            MakeTable()

            ' Try/Finally without Catch: a failing column read still closes the reader and rebinds
            ' the grid, and the exception then propagates to the caller.
            Try
                Do While dr.Read
                    TextBox9.Text = dr("CODIGOBARRA")
                    TextBox9.Tag = dr("CODPRODUCTO")
                    TextBox10.Text = dr("DESPRODUCTO")
                    TextBox10.Tag = dr("CODMONEDA")
                    TextBox35.Tag = dr("CODSUCURSAL")
                    TextBox35.Text = dr("NUMSUCURSAL")
                    TextBox38.Text = dr("NUMCELULAR")
                    ' Overwritten on every row, so after the loop it holds the value of the last
                    ' row read.
                    ClienteExento = dr("CLIENTEEXENTO")

                    CodigoLinea.Text = dr("CODLINEA")

                    TextBox36.Tag = dr("CODPRIORIDAD")
                    TextBox36.Text = dr("NUMPRIORIDAD")

                    ' These run after the row's currency code is placed in TextBox10.Tag and
                    ' before any amount control is filled.
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                    ' Quantity and price are read back from the controls' Text after TextoSQL
                    ' formats them, so the arithmetic uses the displayed values.
                    Dim cant As Decimal = TxtMoneda3.Text
                    Dim precio As Decimal
                    TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                    precio = TxtMoneda4.Text

                    ' Taxed lines put the amount in TxtMoneda6 and untaxed lines in TxtMoneda5;
                    ' the other field gets 0. Example: price 10000, quantity 3, IVA 10 gives
                    ' TxtMoneda6 = 30000 and TxtMoneda5 = 0.
                    If dr("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(precio * cant)
                    Else
                        TxtMoneda5.TextoSQL(precio * cant)
                        TxtMoneda6.Text = 0
                    End If

                    ' Reformats both amounts for display after they were set from the computed
                    ' product.
                    TxtMoneda5.TextoText(TxtMoneda5.Text)
                    TxtMoneda6.TextoText(TxtMoneda6.Text)

                    TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                    TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                    TxtMoneda19.TextoSQL(dr("IVA"))
                    TxtMoneda33.TextoSQL(dr("DESC"))

                    Me.precioventalista = dr("PRECIOVENTALISTA")

                    ' Set straight from the column, unlike the neighbouring amounts, which pass
                    ' through TextoSQL.
                    TxtMoneda31.Text = dr("COSTOPROMEDIO")
                    ' Each row is staged in the controls, passed on by MakeDataSet, then cleared,
                    ' so every iteration starts from empty controls.
                    MakeDataSet()
                    limpiarDetalle()

                Loop
            Finally

                dr.Close()
                Me.MakeDataStyle()

                Try
                    ' With rows present the grid is bound and the current cell moves to the last
                    ' row, column 0. For example, 4 rows gives cell (3,0). With no rows the styles
                    ' are cleared and the grid is unbound.
                    If detVentas.Rows.Count <> 0 Then
                        dgDetalle.DataSource = detVentas
                        Dim cell As DataGridCell
                        Dim nru As Integer
                        nru = detVentas.Rows.Count - 1
                        cell = New DataGridCell(nru, 0)
                        dgDetalle.CurrentCell = cell
                    Else
                        dgDetalle.TableStyles.Clear()
                        dgDetalle.DataSource = Nothing
                    End If
                Catch ex As Exception
                    ' Binding errors are shown to the user and then swallowed, so CargarDetalle
                    ' still goes on to set focus.
                    MsgBox(ex.ToString())

                End Try

            End Try

            Me.cmdModificar.Focus()

        End Sub


        Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
            Nuevo()
        End Sub

        Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        End Sub


        ''' <summary>
        ''' Checks run in a fixed order, and the first one that fails shows a popup, focuses the
        ''' control at fault and stops. A "&amp;Grabar" caption adds checks on voucher validity,
        ''' period, ESN/SIM coverage and credit limit. Credit sales then open the first-due-date
        ''' panel, other sales save at once, and any other caption skips these checks and saves.
        ''' </summary>
        Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
            Dim fila As Long
            If TextBox3.Text = "" Then
                Mensaje("Ingrese un Comprobante", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If
            If TextBox4.Text = "" Then
                Mensaje("Ingrese un Numero", WinPopup1)
                TextBox4.Focus()
                Exit Sub
            End If
            If TextBox42.Text = "" Then
                Mensaje("Ingrese un Numero", WinPopup1)
                TextBox42.Focus()
                Exit Sub

            End If
            If Not IsDate(Fecha1.FechaCadena) Then
                Mensaje("Ingrese una fecha", WinPopup1)
                Exit Sub
            End If

            If TextBox6.Text = "" Then
                Mensaje("Ingrese una Moneda", WinPopup1)
                TextBox6.Focus()
                Exit Sub
            End If

            If TxtMoneda1.Text = "" Then
                Mensaje("Ingrese una Cotizacion", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If

            ' Both exchange-rate fields must be non-empty and must not read as 0 through Val.
            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If

            If TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una Cotizacion", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If

            If Val(TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If

            ' An empty total becomes VentasMinimo + 100, which is above the minimum, so a client
            ' is then required. Example: minimum 50000 gives 50100.
            If TxtMoneda12.Text = "" Then TxtMoneda12.Text = VentasMinimo + 100

            ' Above the minimum a client must be chosen. At or below it, a blank client falls back
            ' to the general client code, which is stored in TextBox2.Tag.
            If CDec(TxtMoneda12.Text) > VentasMinimo Then
                If TextBox2.Text = "" Then
                    Mensaje("Ingrese un Cliente...", WinPopup1)
                    TextBox2.Focus()
                    Exit Sub
                End If
            Else
                If TextBox2.Text.Trim.Length = 0 Then 'si es menor que el MONTO MINIMO definido y no hay CLIENTE seleccionado
                    TextBox2.Tag = CodClienteGeneral
                End If
            End If

            If TextBox7.Text.Length = 0 Then
                Mensaje("Ingrese un Vendedor", WinPopup1)
                TextBox7.Focus()
                Exit Sub
            End If
            ' A sale with no detail lines cannot be saved.
            If detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If


            'Solo en el momento de grabar se debe controlar que aun este
            'dentro de lo que dure la fecha de validez

            If Me.cmdGrabar.Text = "&Grabar" Then

                ' Builds the filter for the active range of the chosen voucher type at the branch
                ' whose number is in TextBox17. A result of "0" is treated as no validity date
                ' found.
                Dim campos As String = " CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND CODSUCURSAL = " & funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox17.Text, EmpCodigo) & " AND ACTIVO "
                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", campos, 1, EmpCodigo)
                If validez <> "0" Then
                    ' Rejects only when the validity date is earlier than the sale date, so a sale
                    ' dated on the validity day itself passes.
                    FechaValidez = CDate(validez)
                    HOY = CDate(Fecha1.Text)
                    If FechaValidez < HOY Then
                        Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                        Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub

                End If

                'obteniendo la fecha de periodo si es que existe
                Dim FueraPeriodo As Boolean
                ' Both period bounds must be other than "0", and the sale date must fall within
                ' them inclusive. For example, a range from the 1st to the 30th accepts both the
                ' 1st and the 30th.
                If PERIODO1 <> "0" And PERIODO2 <> "0" Then

                    FechaPeriodo1 = CDate(PERIODO1)
                    FechaPeriodo2 = CDate(PERIODO2)
                    FECHA_temp = CDate(Fecha1.Text)
                    FueraPeriodo = FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2
                Else
                    Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
                    TextBox17.Focus()
                    Exit Sub

                End If


                If FueraPeriodo = True Then
                    Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Fecha1.Focus()
                    Exit Sub
                End If



                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '''''''''''''''''''''''''''''''''''Control de Linea Teléfono''''''''''''''''''''''''''''''''''CODIGO LINEA DSN ''''''''''''''''''''''''''''''''
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                For fila = 0 To detVentas.Rows.Count - 1

                    ' Every line on the ESN product line needs at least one ESN row for its
                    ' product code. The filter is cleared before leaving so other code sees the
                    ' whole table.
                    If detVentas.Rows(fila)("CodLinea") = CodLineaDsn Then
                        detDsn.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(fila)("CodProducto")
                        If detDsn.DefaultView.Count = 0 Then
                            Mensaje("El Producto " & detVentas.Rows(fila)("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN generado..", WinPopup1)
                            detDsn.DefaultView.RowFilter = ""
                            dgDetalle.Select(fila)
                            Exit Sub
                        End If
                        detDsn.DefaultView.RowFilter = ""
                    End If

                Next
                'SIMCARD************************
                For fila = 0 To detVentas.Rows.Count - 1

                    ' Same check for SIM-card lines against the number rows in detSimcard.
                    If detVentas.Rows(fila)("CodLinea") = CodLineaSimCard Then
                        detSimcard.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(fila)("CodProducto")
                        If detSimcard.DefaultView.Count = 0 Then
                            Mensaje("El Producto " & detVentas.Rows(fila)("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números", WinPopup1)
                            detSimcard.DefaultView.RowFilter = ""
                            dgDetalle.Select(fila)
                            Exit Sub
                        End If
                        detSimcard.DefaultView.RowFilter = ""
                    End If

                Next

                Dim SumaCuota As Decimal
                '************DSN
                SumaCuota = 0
                ' A second pass requires the ESN row count to equal the line's quantity exactly; a
                ' quantity of 3 needs exactly 3 rows. Rows are matched by product code alone.
                For fila = 0 To detVentas.Rows.Count - 1
                    SumaCuota = 0
                    If detVentas.Rows(fila)("CodLinea") = CodLineaDsn Then

                        detDsn.DefaultView.RowFilter = " CodProducto = " & detVentas.Rows(fila)("CodProducto")
                        If detDsn.DefaultView.Count <> detVentas.Rows(fila)("Cantidad") Then
                            Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...", WinPopup1)
                            detDsn.DefaultView.RowFilter = ""
                            dgDetalle.Select(fila)
                            Exit Sub
                        End If
                        detDsn.DefaultView.RowFilter = ""


                    End If
                Next
                '*******SIMCARD
                For fila = 0 To detVentas.Rows.Count - 1
                    SumaCuota = 0
                    ' Same exact-count rule for SIM-card lines.
                    If detVentas.Rows(fila)("CodLinea") = CodLineaSimCard Then

                        detSimcard.DefaultView.RowFilter = " CodProducto = " & detVentas.Rows(fila)("CodProducto")
                        If detSimcard.DefaultView.Count <> detVentas.Rows(fila)("Cantidad") Then
                            Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...", WinPopup1)
                            detSimcard.DefaultView.RowFilter = ""
                            dgDetalle.Select(fila)
                            Exit Sub
                        End If
                        detSimcard.DefaultView.RowFilter = ""


                    End If
                Next
                '''''''''''calcula la cantidad que se debe imprimir para comprobantes 
                '''''''''''''''''por cada 5 tarjetas se imprime dos comprobantes
                Dim cantimp As Long
                ' Print count is one per detail line plus extras for each attached table. Cards
                ' add 1 for 1–5 rows, otherwise Int(rows/5); SIM and ESN add 1 for 1–10 rows,
                ' otherwise Int(rows/10). Example: 3 lines, 12 cards, 0 SIMs and 7 ESNs give 3 + 2
                ' + 0 + 1 = 6.
                cantimp = 0
                cantimp = cantimp + detVentas.Rows.Count

                If detTarjeta.Rows.Count <= 5 And detTarjeta.Rows.Count > 0 Then
                    cantimp = cantimp + 1
                Else
                    cantimp = cantimp + Int(detTarjeta.Rows.Count / 5)
                End If
                If detSimcard.Rows.Count <= 10 And detSimcard.Rows.Count > 0 Then
                    cantimp = cantimp + 1
                Else
                    cantimp = cantimp + Int(detSimcard.Rows.Count / 10)
                End If
                If detDsn.Rows.Count <= 10 And detDsn.Rows.Count > 0 Then
                    cantimp = cantimp + 1
                Else
                    cantimp = cantimp + Int(detDsn.Rows.Count / 10)
                End If

                'Verifica el límite de crédito del cliente
                If TextBox13.Text = 1 Then
                    'solo si la propiedad ControlaLimite está activa
                    If CONTROLLIMITE = 1 Then
                        ' The total is converted with the rate in TxtMoneda1 before comparing.
                        ' Example: total 100 at rate 7000 gives 700000 against the limit, and
                        ' saving is blocked when the limit is lower.
                        Dim limit As Decimal = LimiteCredito
                        Dim tot As Decimal
                        Dim cotiz1 As Decimal = TxtMoneda1.Text
                        tot = TxtMoneda12.Text * cotiz1
                        If limit < tot Then

                            MessageBox.Show("Este cliente supera su límite de crédito definido!!" & vbCrLf & "Consulte con el Administrador.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If
                    End If
                    'mostrando el fromulario para el primer vencimiento
                    PrimerVencimiento()
                    ' Saving is not called here; the panel is shown and focus moves to its accept
                    ' button.
                    Panel1.Visible = True

                    Me.btAceptar.Focus()
                Else
                    ' Sales where TextBox13 is not 1 skip the credit-limit check and the due-date
                    ' panel and are saved at once.
                    Grabar()
                End If

            Else
                ' With any other caption the validity, period, detail and credit checks are all
                ' skipped.
                Grabar()

            End If


        End Sub


        Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
            Cancelar()
        End Sub

        Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
            Eliminar()
        End Sub

        ''' <summary>
        ''' The navigation buttons only delegate to the form's record-moving methods.
        ''' </summary>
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

#Region "Eventos Grilla y Linea"

        Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
            ' Hands focus to txtFocus with the marker text "linea"; what happens next depends on
            ' that control's handlers.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End Sub

        Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
            ' Runs the search, then returns focus to the barcode field so a line can be entered.
            buscar()
            TextBox9.Focus()
        End Sub

        'si el diseño y estilo del grid de detalle cambia
        'la funcion necesita ser modificada
        Private Sub EliminarDetalle()
            ' Linea is the 1-based selected line, and 0 means none. In that case nothing is
            ' deleted, but the grid is still rebound and focus returns to TextBox9.
            If Linea <> 0 Then
                Dim f As New frmMensaje
                f.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
                f.ShowDialog()


                If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim ds As New DataSet
                    Dim Lin, NumCuota As Integer
                    Dim turnos As Double
                    Dim RowSelect As Integer
                    RowSelect = Me.Linea - 1
                    Linea = 0

                    Try
                        detVentas.Rows(RowSelect).Delete()
                        '''''''''''''''''''''''''''''''''
                        Dim paso As Long
                        Dim h As Long
                        ' Dependent rows are found by the product code in TextBox9.Tag, so it must
                        ' still hold the deleted line's product.
                        detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                        h = detTarjeta.DefaultView.Count - 1

                        ' Each pass deletes the first filtered row, and the rest move up in the
                        ' view, so paso is pulled back to 0 and h shrinks. VB evaluates the For
                        ' limit only once, so the paso > h test ends the loop. Example with 3
                        ' matches: three deletes, then h = -1 stops it. With none, h = -1 and the
                        ' loop never runs.
                        For paso = 0 To h
                            If paso > h Then
                                Exit For
                            Else
                                detTarjeta.DefaultView.Delete(paso)
                            End If
                            h = h - 1
                            paso = paso - 1
                        Next

                        detTarjeta.DefaultView.RowFilter = ""
                        ' Once no cards are left, the card grids are unbound. Otherwise detTpy is
                        ' rebuilt from scratch by reloading every remaining card range, and the
                        ' card lines are renumbered.
                        If detTarjeta.Rows.Count = 0 Then
                            dgtarjetas.DataSource = Nothing
                            detTpy.Rows.Clear()
                            dgTpy.DataSource = Nothing
                        Else
                            detTpy.Rows.Clear()
                            For Lin = 0 To detTarjeta.Rows.Count - 1
                                detTarjeta.Rows(Lin)("Lin") = Lin + 1
                                CargarTarjetas(detTarjeta.Rows(Lin)("CodProducto"), detTarjeta.Rows(Lin)("DesdeCodigo"), detTarjeta.Rows(Lin)("HastaCodigo"), detTarjeta.Rows(Lin)("Cantidad"), TextBox35.Tag)
                            Next
                        End If

                        '''''''''''''''
                        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                        h = detSimcard.DefaultView.Count - 1
                        For paso = 0 To h
                            If paso > h Then
                                Exit For
                            Else
                                detSimcard.DefaultView.Delete(paso)
                            End If

                            h = h - 1
                            paso = paso - 1
                        Next

                        detSimcard.DefaultView.RowFilter = ""
                        If detSimcard.Rows.Count = 0 Then
                            dgSimcard.DataSource = Nothing
                        Else
                            For Lin = 0 To detSimcard.Rows.Count - 1
                                ' Rows in Deleted state cannot be written, so they are skipped.
                                ' They still take an index, so the Lin numbers can skip values.
                                If detSimcard.Rows(Lin).RowState <> DataRowState.Deleted Then
                                    detSimcard.Rows(Lin)("Lin") = Lin + 1
                                End If

                            Next
                        End If

                        ''''DSN
                        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                        h = detDsn.DefaultView.Count - 1
                        For paso = 0 To h
                            If paso > h Then
                                Exit For
                            Else
                                detDsn.DefaultView.Delete(paso)
                            End If

                            h = h - 1
                            paso = paso - 1
                        Next


                        detDsn.DefaultView.RowFilter = ""

                        ' When no ESN rows remain, both ESN grids are unbound; otherwise the rows
                        ' are renumbered from 1.
                        If detDsn.Rows.Count = 0 Then
                            dgDsn.DataSource = Nothing
                            dgEsn.DataSource = Nothing
                        Else
                            For Lin = 0 To detDsn.Rows.Count - 1
                                detDsn.Rows(Lin)("Lin") = Lin + 1

                            Next
                        End If

                    Catch ex As Exception
                        ' Any failure while removing dependent rows is shown and then ignored, and
                        ' the renumbering and totals below still run.
                        MsgBox(ex.ToString())
                    End Try

                    'Enumerar items de detalle para mantener una correlación
                    For Lin = 0 To detVentas.Rows.Count - 1
                        detVentas.Rows(Lin)("Lin") = Lin + 1
                    Next
                    '------Fin enumerar------------

                    EstadoDetalle = 0
                    ' Totals are recalculated before the change is worked out, so CalcularVuelto
                    ' sees the reduced amounts.
                    MakeTotales()

                    ' With no lines left, the header groups and the currency field are unlocked
                    ' again. Once any line exists the currency stays locked.
                    If detVentas.Rows.Count = 0 Then
                        GroupBox2.Enabled = True
                        GroupBox7.Enabled = True
                        TextBox6.Enabled = True
                    Else
                        TextBox6.Enabled = False
                    End If

                    If detVentas.Rows.Count <> 0 Then
                        ' The collection button is enabled only while at least one line exists.
                        cmdAceptaFormaCobro.Enabled = True
                    Else
                        cmdAceptaFormaCobro.Enabled = False
                    End If
                    CalcularVuelto()
                Else
                    ' On a negative answer the row is unselected and nothing is removed.
                    Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                    Me.TextBox9.Focus()

                End If
                ' The entry controls are cleared whichever way the user answered.
                Me.limpiarDetalle()
                f.Dispose()
            End If

            ' Rebinds the grid and moves the current cell to the last row, the same as at the end
            ' of CargarDetalle.
            If Me.detVentas.Rows.Count <> 0 Then
                Me.dgDetalle.DataSource = detVentas

                Dim nru As Integer
                nru = Me.detVentas.Rows.Count - 1
                Dim cell As New DataGridCell(nru, 0)
                Me.dgDetalle.CurrentCell = cell


            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing

            End If
            Me.TextBox9.Focus()
        End Sub

#End Region

#Region "efectos"
        ''' <summary>
        ''' Each button is a pair of images: moving over the "1" image shows the "2" image, and
        ''' leaving "2" restores "1". The click handlers are attached to the "2" images, which are
        ''' the ones visible under the pointer.
        ''' </summary>
        Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
            Nuevo1.Visible = False
            Nuevo2.Visible = True
        End Sub

        Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
            Nuevo1.Visible = True
            Nuevo2.Visible = False
        End Sub

        Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
            Zoom1.Visible = False
            Zoom2.Visible = True

        End Sub

        Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
            Zoom1.Visible = True
            Zoom2.Visible = False
        End Sub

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

        Private Sub Copiar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Copiar1.MouseMove
            Copiar1.Visible = False
            Copiar2.Visible = True
        End Sub

        Private Sub Copiar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Copiar2.MouseLeave
            Copiar1.Visible = True
            Copiar2.Visible = False
        End Sub
#End Region

#Region "Linea Focus"

        Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
            ' TextBox9 passes True only while it is editable, while TextBox10 always passes True.
            MoverLinea(sender, Not TextBox9.ReadOnly)
        End Sub

        Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
            MoverLinea(sender, True)
        End Sub
#End Region

    End Class
End Namespace
