' Fills the replenishment grid dgDetalle from sales data, shows a product's stock on hand, and
' moves focus between the date fields. CargaVentas and CargaVentasPeriodo follow the same path.
' Each clears detReposicion, fetches a DataTable of sales and copies each row into the entry
' controls. Each then looks up stock on hand, sums the row with a matching grid line if one
' exists, hands it to MakeDataSet_VentaTransferencia and clears the entry controls with
' LimpiarDetalle. Both rely on fields shared with the rest of the class, such as EstadoDetalle,
' Linea, Existencia and manejavenc, and both rebind the grid in a Finally block.
Imports BD.Datos
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Reposicion2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads one day's sales, with the date from Fecha1 and the branch from Principal.SucCodigo,
    ''' into detReposicion; when a date range is set it keeps only products whose days of stock do
    ''' not exceed the limit in TextBox10.
    ''' </summary>
    Public Sub CargaVentas()
        ' Clearing first means every call rebuilds the grid from scratch instead of appending to
        ' an earlier load.
        detReposicion.Rows.Clear()
        Dim dtVentas As DataTable
        dtVentas = JalvoTec.VentasDia(Fecha1.FechaCadena, Principal.SucCodigo)
        Dim Filas As Integer
        Dim dimension As Long

        Dim Cantidad As Decimal
        LimpiarDetalle()
        Existencia = 0

        Dim dgCell As DataGridCell
        Dim Fila2 As Integer

        Try
            ' Each sales row is staged in the entry controls because the lookups below read the
            ' product code from TextBox6.Tag and the match reads TextBox6, Fecha3 and TextBox36.
            For Filas = 0 To dtVentas.Rows.Count - 1
                TextBox6.Tag = dtVentas.Rows(Filas).Item("CODPRODUCTO")
                TextBox6.Text = dtVentas.Rows(Filas).Item("CODIGO")
                TextBox7.Text = dtVentas.Rows(Filas).Item("DESCRIPCION")
                TextBox7.Tag = dtVentas.Rows(Filas).Item("CODMONEDA")
                Fecha3.Text = dtVentas.Rows(Filas).Item("VENCIMIENTO")
                TextBox36.Text = dtVentas.Rows(Filas).Item("LOTE")
                ' These two run after the product and currency fields are staged and before the
                ' amounts are set.
                Me.DecimalCotizacionProducto()
                Me.CotizacionMonedaProducto()
                _Elim = dtVentas.Rows(Filas).Item("ELIMINAR")
                TxtMoneda3.Text = CDec(dtVentas.Rows(Filas).Item("CANTIDAD"))
                TxtMoneda4.Text = CDec(dtVentas.Rows(Filas).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dtVentas.Rows(Filas).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(dtVentas.Rows(Filas).Item("COSTOPROMEDIO"))
                ' The line total is quantity times last cost, rounded to Candecimales places; for
                ' example, 3 units at 12.50 with 2 decimals gives 37.50.
                TxtMoneda5.Text = Math.Round(CDec(dtVentas.Rows(Filas).Item("CANTIDAD")) * CDec(dtVentas.Rows(Filas).Item("COSTOULTIMO")), Candecimales)
                TxtMoneda7.Text = CDec(dtVentas.Rows(Filas).Item("VENTAS"))
                TxtMoneda10.Text = CDec(dtVentas.Rows(Filas).Item("TRANSFERENCIA"))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)

                ' Days of stock come from FN_DIAS_STOCK only when both range dates, Fecha2 and
                ' Fecha4, are filled; otherwise stockDias is 0, which passes the filter below for
                ' any non-negative limit.
                If Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
                    stockDias = CStr(funcion.ExecuteScalar("SELECT  * FROM [dbo].[FN_DIAS_STOCK](" & TextBox6.Tag & "," & Principal.SucCodigo & ",'" & Fecha2.FechaCadena.Replace("'", "''") & "','" & Fecha4.FechaCadena.Replace("'", "''") & "')"))
                Else
                    stockDias = 0
                End If

                ' Products with MANEJAVENC = 1 have their on-hand quantity summed from
                ' PRODUCTOSUCURSALVENCIMIENTO and the rest from PRODUCTOSUCURSAL; ISNULL makes a
                ' product with no stock rows read as 0.
                If funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag) = 1 Then
                    Existencia = funcion.ExecuteScalar("SELECT ISNULL(ROUND(SUM(CANTIDAD),0),0) AS CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & Principal.SucCodigo & " ")
                Else
                    Existencia = funcion.ExecuteScalar("SELECT ISNULL(ROUND(SUM(CANTIDAD),0),0) AS CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & Principal.SucCodigo & " ")
                End If

                ' Strips a trailing ",00000" from the text of the rounded sum, so "15,00000"
                ' becomes "15"; text in any other form is left unchanged.
                Existencia = Existencia.Replace(",00000", "")
                manejavenc = funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag)
                ' Walks the grid rows with a 1-based counter, using index dimension - 1; the
                ' EstadoDetalle = 0 test means only the first matching line is merged and later
                ' rows are passed over.
                For dimension = 1 To detReposicion.Rows.Count
                    If EstadoDetalle = 0 Then
                        ' When MANEJAVENC is 1, a match needs the same code, expiry date and lot,
                        ' so different lots of one product stay on separate lines; otherwise the
                        ' code alone matches.
                        If manejavenc = 1 Then
                            If detReposicion.Rows(dimension - 1).Item("CODIGO") = TextBox6.Text And detReposicion.Rows(dimension - 1).Item("VENCIMIENTO") = Fecha3.Text And detReposicion.Rows(dimension - 1).Item("LOTE") = TextBox36.Text Then
                                EstadoDetalle = 2
                                ' The quantity becomes the existing row's quantity plus the new
                                ' one, so 5 on the grid and 3 sold gives 8.
                                Cantidad = CDec(detReposicion.Rows(dimension - 1).Item("CANTIDAD")) + CDec(TxtMoneda3.Text)
                                TxtMoneda3.Text = Cantidad
                                ' Daily sales and transfers are likewise added to the matched
                                ' line's VENTADIA and TRANSFERENCIAS values.
                                TxtMoneda7.Text = CDec(detReposicion.Rows(dimension - 1).Item("VENTADIA")) + CDec(TxtMoneda7.Text)
                                TxtMoneda10.Text = CDec(detReposicion.Rows(dimension - 1).Item("TRANSFERENCIAS")) + CDec(TxtMoneda10.Text)
                                Try
                                    ' Linea records the 1-based position of the matched line.
                                    Linea = dimension
                                Catch ex As Exception
                                    MsgBox(ex.ToString)
                                End Try
                            End If
                        Else
                            If detReposicion.Rows(dimension - 1).Item("CODIGO") = TextBox6.Text Then
                                EstadoDetalle = 2
                                Cantidad = CDec(detReposicion.Rows(dimension - 1).Item("CANTIDAD")) + CDec(TxtMoneda3.Text)
                                TxtMoneda3.Text = Cantidad
                                TxtMoneda7.Text = CDec(detReposicion.Rows(dimension - 1).Item("VENTADIA")) + CDec(TxtMoneda7.Text)
                                TxtMoneda10.Text = CDec(detReposicion.Rows(dimension - 1).Item("TRANSFERENCIAS")) + CDec(TxtMoneda10.Text)
                                Try
                                    Linea = dimension
                                Catch ex As Exception
                                    MsgBox(ex.ToString)

                                End Try
                            End If
                        End If
                    End If
                Next
                ' A Linea of 0 is raised to 1 so it never points before the first row.
                If Linea = 0 Then
                    Linea = 1
                End If
                Dim varDias As Integer
                ' Converting TextBox10 to Integer throws on non-numeric text; the Finally block
                ' still rebinds the grid with the rows added so far before the exception leaves
                ' the method.
                varDias = TextBox10.Text
                ' Only products with stockDias at or below the limit are added; for example, a
                ' limit of 15 takes a product with 12 days and skips one with 20.
                If stockDias <= varDias Then
                    MakeDataSet_VentaTransferencia()
                Else
                    stockDias = stockDias
                End If
                ' Clears the entry controls after every sales row, whether or not it was added.
                LimpiarDetalle()
            Next
        Finally
            ' Runs even if a row throws, so dgDetalle always ends bound to what detReposicion
            ' holds.
            MakeDataStyle()
            dgDetalle.DataSource = detReposicion

            ' With rows, the current cell moves to column 0 of the last row; with none, the table
            ' styles and data source are removed so the grid shows nothing.
            If detReposicion.Rows.Count <> 0 Then
                Fila2 = detReposicion.Rows.Count - 1
                dgCell = New DataGridCell(Fila2, 0)
                dgDetalle.CurrentCell = dgCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Loads sales for the period from Fecha2 to Fecha4 through VentasPeriodo, passing the trimmed
    ''' TextBox10 text, and adds every returned row with no days-of-stock check here.
    ''' </summary>
    Public Sub CargaVentasPeriodo()
        detReposicion.Rows.Clear()
        Dim dtVentas As DataTable
        dtVentas = JalvoTec.VentasPeriodo(Principal.SucCodigo, Fecha2.FechaCadena, Fecha4.FechaCadena, TextBox10.Text.Trim)
        Dim Filas As Integer
        Dim dimension As Long

        Dim Cantidad As Decimal
        LimpiarDetalle()
        Existencia = 0

        Dim dgCell As DataGridCell
        Dim Fila2 As Integer

        Try
            For Filas = 0 To dtVentas.Rows.Count - 1
                TextBox6.Tag = dtVentas.Rows(Filas).Item("CODPRODUCTO")
                TextBox6.Text = dtVentas.Rows(Filas).Item("CODIGO")
                TextBox7.Text = dtVentas.Rows(Filas).Item("PRODUCTO")
                TextBox7.Tag = dtVentas.Rows(Filas).Item("CODMONEDA")
                Fecha3.Text = dtVentas.Rows(Filas).Item("VENCIMIENTO")
                TextBox36.Text = dtVentas.Rows(Filas).Item("LOTE")
                Me.DecimalCotizacionProducto()
                Me.CotizacionMonedaProducto()
                _Elim = dtVentas.Rows(Filas).Item("ELIMINAR")
                ' Here the quantity comes from CANTIDADPEDIDO, the sales from CANTIDADVENTA and
                ' TxtMoneda10 from STOCKDIAS, in place of the daily columns.
                TxtMoneda3.Text = CDec(dtVentas.Rows(Filas).Item("CANTIDADPEDIDO"))
                TxtMoneda4.Text = CDec(dtVentas.Rows(Filas).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dtVentas.Rows(Filas).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(dtVentas.Rows(Filas).Item("COSTOPROMEDIO"))
                TxtMoneda5.Text = Math.Round(CDec(dtVentas.Rows(Filas).Item("CANTIDADPEDIDO")) * CDec(dtVentas.Rows(Filas).Item("COSTOULTIMO")), Candecimales)
                TxtMoneda7.Text = CDec(dtVentas.Rows(Filas).Item("CANTIDADVENTA"))
                TxtMoneda10.Text = CDec(dtVentas.Rows(Filas).Item("STOCKDIAS"))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)

                If funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag) = 1 Then
                    Existencia = funcion.ExecuteScalar("SELECT ISNULL(ROUND(SUM(CANTIDAD),0),0) AS CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & Principal.SucCodigo & " ")
                Else
                    Existencia = funcion.ExecuteScalar("SELECT ISNULL(ROUND(SUM(CANTIDAD),0),0) AS CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & Principal.SucCodigo & " ")
                End If

                Existencia = Existencia.Replace(",00000", "")
                manejavenc = funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag)
                For dimension = 1 To detReposicion.Rows.Count
                    If EstadoDetalle = 0 Then
                        If manejavenc = 1 Then
                            If detReposicion.Rows(dimension - 1).Item("CODIGO") = TextBox6.Text And detReposicion.Rows(dimension - 1).Item("VENCIMIENTO") = Fecha3.Text And detReposicion.Rows(dimension - 1).Item("LOTE") = TextBox36.Text Then
                                EstadoDetalle = 2
                                ' Val reads the leading numeric part of each value and yields 0
                                ' where there is none, where CDec would throw.
                                Cantidad = Val(detReposicion.Rows(dimension - 1).Item("CANTIDADPEDIDO")) + Val(TxtMoneda3.Text)
                                TxtMoneda3.Text = Cantidad
                                TxtMoneda7.Text = Val(detReposicion.Rows(dimension - 1).Item("CANTIDADVENTA")) + Val(TxtMoneda7.Text)
                                ' Unlike quantity and sales, STOCKDIAS is not summed: the matched
                                ' line's value replaces the one from the sales row.
                                TxtMoneda10.Text = Val(detReposicion.Rows(dimension - 1).Item("STOCKDIAS"))
                                Try
                                    Linea = dimension
                                Catch ex As Exception
                                    MsgBox(ex.ToString)
                                End Try
                            End If
                        Else
                            If detReposicion.Rows(dimension - 1).Item("CODIGO") = TextBox6.Text Then
                                EstadoDetalle = 2
                                Cantidad = Val(detReposicion.Rows(dimension - 1).Item("CANTIDADPEDIDO")) + Val(TxtMoneda3.Text)
                                TxtMoneda3.Text = Cantidad
                                TxtMoneda7.Text = Val(detReposicion.Rows(dimension - 1).Item("CANTIDADVENTA")) + Val(TxtMoneda7.Text)
                                TxtMoneda10.Text = Val(detReposicion.Rows(dimension - 1).Item("STOCKDIAS"))
                                Try
                                    Linea = dimension
                                Catch ex As Exception
                                    MsgBox(ex.ToString)

                                End Try
                            End If
                        End If
                    End If
                Next
                If Linea = 0 Then
                    Linea = 1
                End If
                ' Every row is passed on, since this method has no stockDias check.
                MakeDataSet_VentaTransferencia()
                LimpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detReposicion

            If detReposicion.Rows.Count <> 0 Then
                Fila2 = detReposicion.Rows.Count - 1
                dgCell = New DataGridCell(Fila2, 0)
                dgDetalle.CurrentCell = dgCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        TextBox6.Focus()
    End Sub


    ''' <summary>
    ''' Shows in TxtMoneda9 the stock on hand of the product in TextBox6 for the branch in
    ''' TextBox1.Tag, not Principal.SucCodigo.
    ''' </summary>
    Public Sub CargarExistencia()
        ' This local Existencia hides the class field of the same name, so the value left by the
        ' loading methods is untouched.
        Dim Existencia As String
        ' MANEJAVENC is read through Descripcion_Tabla with the company code and picks the
        ' per-expiry table or the plain one, as in the loading methods; here the sum is neither
        ' rounded nor wrapped in ISNULL.
        If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, Principal.EmpCodigo) = 1 Then
            Existencia = funcion.ExecuteScalar("SELECT SUM(CANTIDAD) AS EXIST FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & "")
        Else
            Existencia = funcion.ExecuteScalar("SELECT SUM(CANTIDAD) AS EXIST FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & "")
        End If

        TxtMoneda9.Text = Existencia
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus to the neighbouring date fields, Fecha1 above and Fecha4
    ''' below.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                Fecha4.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        ' Keys.Enter is 13, the carriage return character, so pressing Enter moves on to Fecha4; a
        ' null character is marked handled so the control ignores it.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            Fecha4.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
