Imports System.Data.SqlClient
Namespace Stock
Partial Public Class Reposicion2
    Inherits System.Windows.Forms.Form

    Sub agregarDetalle()
        Dim cantidad As Decimal
        Dim FilaSeleccionada As Integer
        Dim dgc As DataGridCell
        Dim dgc2 As DataGridCell
        Dim arr As Integer
        Dim fila As Integer

        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If Not (IsNumeric(TxtMoneda3.Text)) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf CType(TxtMoneda3.Text, Decimal) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If Not (IsNumeric(TxtMoneda4.Text)) Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        ElseIf CType(TxtMoneda4.Text, Decimal) = 0 Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        If SucCodigo <> 2 Then 'sucursal diferente de deposito
            If (Fecha2.FechaCadena <> "") And (Fecha4.FechaCadena <> "") Then
                stockDias = funcion.ExecuteScalar("SELECT  * FROM [dbo].[FN_DIAS_STOCK](" & TextBox6.Tag & "," & SucCodigo & ",'" & Fecha2.FechaCadena & "','" & Fecha4.FechaCadena & "')")
            Else
                stockDias = 0
            End If

            cantidad = CType(TxtMoneda3.Text, Decimal)
            If stockDias > 0 Then
                If cantidad > cantidadVenta1 Then
                    MsgBox("La cantidad ingresada no puede ser mayor a la vendida")
                    TxtMoneda3.Text = cantidadVenta1
                    Exit Sub
                End If
            End If


            arr = CType(TextBox10.Text, Integer)
            If stockDias >= arr Then
                Mensaje("No se puede agregar Producto, ya que supera los dias de stock Tope a Mantener", WinPopup1)
                TextBox6.Focus()
                Exit Sub
            End If
        End If


        MakeDataSet()

        MakeDataStyle()

        ' Calculo de fila para el datagrid del detalle
        LimpiarDetalle()
        If detReposicion.Rows.Count > 0 Then
            dgDetalle.DataSource = detReposicion
            If EstadoDetalleModificado = 0 Then
                FilaSeleccionada = detReposicion.Rows.Count - 1
                dgc = New DataGridCell(FilaSeleccionada, 0)
                dgDetalle.CurrentCell = dgc
            Else
                fila = LineaModificada
                dgc = New DataGridCell(fila - 1, 0)
                dgDetalle.CurrentCell = dgc
                dgDetalle.Select(fila - 1)
                dgc2 = New DataGridCell(LineaModificada - 1, 0)
                dgDetalle.CurrentCell = dgc2
            End If
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "REPOSICION") = MsgBoxResult.Yes Then
                Dim cEliminar As Integer, auxi As Long, ds As New DataSet
                cEliminar = Linea - 1
                Linea = 0
                Try
                    detReposicion.Rows(cEliminar).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)

                End Try
                For cEliminar = 0 To detReposicion.Rows.Count - 1
                    detReposicion.Rows(cEliminar).Item("Lin") = cEliminar + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            LimpiarDetalle()

        End If
        If detReposicion.Rows.Count <> 0 Then
            Dim dgc As DataGridCell
            dgDetalle.DataSource = detReposicion
            Dim FilaSeleccionada As Integer
            FilaSeleccionada = detReposicion.Rows.Count - 1
            dgc = New DataGridCell(FilaSeleccionada, 0)
            dgDetalle.CurrentCell = dgc
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub

    Private Sub EliminarDetalle_Reposicion()
        Dim cEliminar As Integer, ds As DataSet
        Dim marca As String
        If MsgBox("¿Desea eliminar los detalles seleccionados?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "REPOSICION") = MsgBoxResult.Yes Then
            ds = New DataSet
            Dim fallo As Boolean = False
            For cEliminar = detReposicion.Rows.Count - 1 To 0 Step -1
                Try
                    If IsDBNull(detReposicion.Rows(cEliminar).Item(14)) Then Continue For
                    marca = detReposicion.Rows(cEliminar).Item(14)
                    If (detReposicion.Rows(cEliminar).Item(14) = True) Then
                        detReposicion.Rows(cEliminar).Delete()
                    End If
                Catch ex As Exception
                    fallo = True
                End Try
            Next
            If fallo Then
                Mensaje("No se pudieron eliminar todos los detalles seleccionados", WinPopup1)
            End If
            For cEliminar = 0 To detReposicion.Rows.Count - 1
                detReposicion.Rows(cEliminar).Item("Lin") = cEliminar + 1
            Next
            EstadoDetalle = 0
            MakeTotales()
        Else
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox6.Focus()
        End If
        LimpiarDetalle()
        If detReposicion.Rows.Count <> 0 Then
            Dim dgc As DataGridCell
            dgDetalle.DataSource = detReposicion
            Dim FilaSeleccionada As Integer
            FilaSeleccionada = detReposicion.Rows.Count - 1
            dgc = New DataGridCell(FilaSeleccionada, 0)
            dgDetalle.CurrentCell = dgc
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim mygrid As DataGrid
        Dim myHit As DataGrid.HitTestInfo
        If Not cmdGrabar.Enabled Or e.Button = MouseButtons.Right Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            mygrid = CType(sender, DataGrid)
            myHit = mygrid.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(myHit.Row, 0)
            If myHit.Column = 13 Then
                If dgDetalle.Item(myHit.Row, 13) = True Then
                    dgDetalle.Item(myHit.Row, 13) = False
                    detReposicion.Rows(myHit.Row).Item(14) = False
                Else
                    dgDetalle.Item(myHit.Row, 13) = True
                    detReposicion.Rows(myHit.Row).Item(14) = True
                End If
            Else
                dgDetalle.Select(myHit.Row)
                CargarLinea()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub


    Private Sub MakeTotales()
        Dim X As Integer
        Dim Total As Decimal, suma As Decimal
        For X = 1 To detReposicion.Rows.Count
            Total = detReposicion.Rows(X - 1).Item("Total")
            suma += Total
        Next
        TxtMoneda6.Text = suma
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox6.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox6.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox6.Focus()
        End If
    End Sub

    Private Sub Opciones(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim col As String = "P.DESPRODUCTO", codigoBarra As String = "P.CODPRODUCTO", tabla As String
        tabla = "PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
        "INNER JOIN PRODUCTOSUCURSAL PS  ON PS.CODPRODUCTO = P.CODPRODUCTO " & _
        "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
        "LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
        "LEFT OUTER JOIN LABORATORIO PV ON PV.CODLABORATORIO = P.CODLABORATORIO "

        If e.KeyCode = Keys.F9 Then
            Buscar_Tabla_Vital(tabla, col, codigoBarra, "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND PS.CANTIDAD > 0 AND P.CODEMPRESA = ", "", "", _
                "DESCRIPCION", "Nombre Droga", _
                "RTRIM(PV.DESLABORATORIO)", "Laboratorio", _
                "CAST(PS.CANTIDAD AS INTEGER)", "Exist.", _
                "CC" + TextBox9.Text, "", "")
        End If
    End Sub


    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda3.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated
        If TextBox36.Text = "" Then Exit Sub
        If TextBox36.TextLength > 10 Then
            Mensaje("Debe contener hasta 10 caracteres", WinPopup1)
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
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda3.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje(), WinPopup1)
        If manejavenc = 1 Then
            If Fecha3.Text = "  /  /    " Then
                Mensaje("Debe ingresar fecha de vencimiento")
                Fecha3.Focus()
                Exit Sub
            End If
            If Not IsDate(Fecha3.FechaCadena()) Then
                Fecha3.Focus()
            Else
                If Fecha3.FechaDate() < Fecha1.FechaDate() Then
                    Mensaje("La Fecha de Vencimiento es menor a la Fecha de la Factura", WinPopup1)
                ElseIf Fecha3.FechaDate() = Fecha1.FechaDate() Then
                    Mensaje("La Fecha de Vencimiento es igual a la Fecha de la Factura", WinPopup1)
                End If

                ' determino el ultimo dia del mes en cuestion
                Dim fechaUltimoDia As DateTime
                Dim mes As Int32, anho As Int32, ultimoDia As Int32
                Dim strFechaUltimoDia As String

                fechaUltimoDia = Fecha3.FechaCadena
                mes = fechaUltimoDia.Month
                anho = fechaUltimoDia.Year

                ultimoDia = DateTime.DaysInMonth(anho, mes)
                strFechaUltimoDia = ultimoDia & "/" & mes & "/" & anho
                If Not funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & strFechaUltimoDia & "'--", strFechaUltimoDia, EmpCodigo) = "0" Then
                    TextBox36.Text = funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & strFechaUltimoDia & "'--", strFechaUltimoDia, EmpCodigo)
                End If
            End If
        Else
            Fecha3.Text = ""
        End If

        CargarExistencia()
        Dim RecepcionTemp As DataTable
        Dim i As Integer
        Dim RecepcionTemp1 As DataTable
        Dim i1 As Integer
        RecepcionTemp = JalvoTec.VentasDia_Producto(Fecha3.FechaCadena(), TextBox2.Tag, TextBox6.Tag)
        For i = 0 To RecepcionTemp.Rows.Count - 1
            TxtMoneda7.Text = CDec(RecepcionTemp.Rows(i).Item("CANTIDAD"))
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        Next
        RecepcionTemp1 = JalvoTec.TransferenciasDia_Producto(Fecha3.FechaCadena(), TextBox2.Tag, TextBox6.Tag)
        For i1 = 0 To RecepcionTemp1.Rows.Count - 1
            TxtMoneda10.Text = CDec(RecepcionTemp1.Rows(i1).Item("CANTIDAD"))
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Next
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        TextBox3_Validated(Nothing, Nothing)
        ImprimirComprobante()
    End Sub
End Class
End Namespace
