Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Reposicion
    Inherits System.Windows.Forms.Form

    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated
        If TextBox36.Text <> "" Then   'para que valide la longitud de la caja
            If TextBox36.TextLength > 10 Then
                Mensaje("Debe contener hasta 10 caracteres", WinPopup1)
            End If
        End If
    End Sub
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox36.Focus()
        End Select
    End Sub
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim convercion As Int16
        convercion = Asc(e.KeyChar)
        If convercion = 13 Then
            TxtMoneda3.Focus()
        End If

        If convercion = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Dim mEspaño As String = Fecha3.Mensaje
        Mensaje(mEspaño, WinPopup1)
        If manejavenc = 1 Then
            If Fecha3.Text = "  /  /    " Then
                Mensaje("Debe ingresar fecha de vencimiento", Nothing)
                Fecha3.Focus()
                Exit Sub
            End If
            If IsDate(Fecha3.FechaCadena) = False Then
                Fecha3.Focus()
            Else
                If Fecha3.FechaDate < Fecha1.FechaDate Then
                    Mensaje("La Fecha de Vencimiento es menor a la Fecha de la Factura", WinPopup1)
                Else
                    If Fecha3.FechaDate = Fecha1.FechaDate Then
                        Mensaje("La Fecha de Vencimiento es igual a la Fecha de la Factura", WinPopup1)
                    End If
                End If
                Dim fecha As DateTime = CType(Fecha3.FechaCadena, DateTime)
                Dim month As Integer = fecha.Month
                Dim year As Integer = fecha.Year
                Dim days As Integer = DateTime.DaysInMonth(year, month)
                Dim mfecha As String = days & "/" & month & "/" & year
                If funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & mfecha & "'--", mfecha, EmpCodigo) <> "0" Then
                    TextBox36.Text = funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & mfecha & "'--", mfecha, EmpCodigo)
                End If
            End If
        Else
            Fecha3.Text = ""
        End If

        CargarExistencia()
        Dim dtventas As DataTable = JalvoTec.VentasDia_Producto(Fecha3.FechaCadena, TextBox2.Tag, TextBox6.Tag)
        For i As Integer = 0 To dtventas.Rows.Count - 1
            TxtMoneda7.Text = CDec(dtventas.Rows(i).Item("CANTIDAD"))
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        Next
        Dim dtTransferencias As DataTable = JalvoTec.TransferenciasDia_Producto(Fecha3.FechaCadena, TextBox2.Tag, TextBox6.Tag)
        For j As Integer = 0 To dtTransferencias.Rows.Count - 1
            TxtMoneda10.Text = CDec(dtTransferencias.Rows(j).Item("CANTIDAD"))
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Next
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", 16, "Control de Acceso")
        Else
            TextBox3_Validated(Nothing, Nothing)
            ImprimirComprobante()
        End If
    End Sub
    Sub CargaVentas()
        detReposicion.Rows.Clear()
        Dim dtVentas As DataTable = JalvoTec.VentasDia(Fecha1.FechaCadena, SucCodigo)
        LimpiarDetalle()
        Existencia = 0

        Dim Cant33 As Decimal
        Try
            For i As Integer = 0 To dtVentas.Rows.Count - 1
                TextBox6.Tag = dtVentas.Rows(i).Item("CODPRODUCTO")
                TextBox6.Text = dtVentas.Rows(i).Item("CODIGO")
                TextBox7.Text = dtVentas.Rows(i).Item("DESCRIPCION")
                TextBox7.Tag = dtVentas.Rows(i).Item("CODMONEDA")
                Fecha3.Text = dtVentas.Rows(i).Item("VENCIMIENTO")
                TextBox36.Text = dtVentas.Rows(i).Item("LOTE")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                _Elim = dtVentas.Rows(i).Item("ELIMINAR")
                TxtMoneda3.Text = CDec(dtVentas.Rows(i).Item("CANTIDAD"))
                TxtMoneda4.Text = CDec(dtVentas.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dtVentas.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(dtVentas.Rows(i).Item("COSTOPROMEDIO"))
                TxtMoneda5.Text = Math.Round(CDec(dtVentas.Rows(i).Item("CANTIDAD")) * CDec(dtVentas.Rows(i).Item("COSTOULTIMO")), Candecimales)
                TxtMoneda7.Text = CDec(dtVentas.Rows(i).Item("VENTAS"))
                TxtMoneda10.Text = CDec(dtVentas.Rows(i).Item("TRANSFERENCIA"))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                If CDbl(funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag)) = 1 Then
                    Existencia = funcion.ExecuteScalar("SELECT ISNULL(ROUND(SUM(CANTIDAD),0),0) AS CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & SucCodigo & " ")
                Else
                    Existencia = funcion.ExecuteScalar("SELECT ISNULL(ROUND(SUM(CANTIDAD),0),0) AS CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & SucCodigo & " ")
                End If
                Existencia = Existencia.Replace(",00000", "")
                manejavenc = CLng(funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag))
                For xit As Long = 1 To detReposicion.Rows.Count
                    If EstadoDetalle = 0 Then
                        If manejavenc = 1 Then
                            If (detReposicion.Rows(xit - 1)("CODIGO") = TextBox6.Text And detReposicion.Rows(xit - 1)("VENCIMIENTO") = Fecha3.Text And detReposicion.Rows(xit - 1)("LOTE") = TextBox36.Text) Then
                                EstadoDetalle = 2
                                Cant33 = CDec(detReposicion.Rows(xit - 1)("CANTIDAD")) + CDec(TxtMoneda3.Text)
                                TxtMoneda3.Text = Cant33
                                TxtMoneda7.Text = CDec(detReposicion.Rows(xit - 1)("VENTADIA")) + CDec(TxtMoneda7.Text)
                                TxtMoneda10.Text = CDec(detReposicion.Rows(xit - 1)("TRANSFERENCIAS")) + CDec(TxtMoneda10.Text)
                                Try
                                    Linea = xit
                                Catch ex As Exception
                                    MsgBox(ex.ToString)
                                End Try
                            End If
                        Else
                            If detReposicion.Rows(xit - 1)("CODIGO") = TextBox6.Text Then
                                EstadoDetalle = 2
                                Cant33 = CDec(detReposicion.Rows(xit - 1)("CANTIDAD")) + CDec(TxtMoneda3.Text)
                                TxtMoneda3.Text = Cant33
                                TxtMoneda7.Text = CDec(detReposicion.Rows(xit - 1)("VENTADIA")) + CDec(TxtMoneda7.Text)
                                TxtMoneda10.Text = CDec(detReposicion.Rows(xit - 1)("TRANSFERENCIAS")) + CDec(TxtMoneda10.Text)
                                Try
                                    Linea = xit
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
                MakeDataSet_VentaTransferencia()
                LimpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detReposicion
            If detReposicion.Rows.Count <> 0 Then
                Dim Ultimo As Integer = detReposicion.Rows.Count - 1
                Dim laCeldaActual As New DataGridCell(Ultimo, 0)
                dgDetalle.CurrentCell = laCeldaActual
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        TextBox6.Focus()
    End Sub
    Sub CargarExistencia()
        Dim ext As String
        If CDbl(funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, EmpCodigo)) = 1 Then
            ext = funcion.ExecuteScalar("SELECT SUM(CANTIDAD) AS EXIST FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7) & "' AND CODSUCURSAL = " & TextBox1.Tag & "")
        Else
            ext = funcion.ExecuteScalar("SELECT SUM(CANTIDAD) AS EXIST FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & "")
        End If
        TxtMoneda9.Text = ext
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Click

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub
End Class
End Namespace
