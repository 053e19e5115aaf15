Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Reposicion
    Inherits System.Windows.Forms.Form
#Region " Declaraciones del SFC "
#End Region

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()

            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox2.Tag = TextBox1.Tag Then
            Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen", WinPopup1)
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label3.Text = ""
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled And Not TextBox3.ReadOnly Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    'Para traer el nombre de la impresora de la tabla DETPC
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If cmdGrabar.Text = "&Grabar" Then
                        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            'muestra la ultima transferencia
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Else
                            TextBox4.Text = ""
                        End If
                        If Not TextBox4.Text = "" Then
                            TextBox4.Text = Val(TextBox4.Text) + 1
                            'Verifica si el secuencial se paso del rango 
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                TextBox4.Text = ""
                            End If
                        End If
                    End If

                Catch exc As Exception
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""
                    TextBox4.Text = ""
                Finally
                    If TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label5.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            Dim pd As New PrintDocument()
                            pd.PrinterSettings.PrinterName = nomImpresora
                            If Not pd.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            pd.Dispose()
                        End If
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If MsgBox("¿Desea agregar todas las ventas del dia?", MsgBoxStyle.OkCancel, "Reposicion") = MsgBoxResult.Ok Then
            If Val(TextBox2.Tag & "") = 0 Then
                Mensaje("Ingrese Sucursal Destino", WinPopup1)
                Exit Sub
            End If
            If CDbl(funcion.ExecuteScalar("SELECT ISNULL(CODREPOSICION,0) AS CODREPOSICION FROM REPOSICION WHERE FECHAREPOSICION = '" & Fecha1.FechaCadena & "' AND SUCURSALDESTINO = " & TextBox2.Tag & "")) > 0 Then
                MsgBox("Ya se grabó una Reposición con la fecha de hoy!")
                Exit Sub
            End If
            CargaVentas()
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled Then

            If TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Costo2 As Decimal
        Dim CostoPP As Decimal
        If Not TextBox6.Text = "" Then
            TextBox6.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            manejavenc = CLng(funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1"))
            If Val(TextBox6.Tag) <> 0 Then
                If manejavenc = 0 Then
                    Fecha3.ReadOnly = True
                    TextBox36.ReadOnly = True
                Else
                    Fecha3.ReadOnly = False
                    TextBox36.ReadOnly = False
                End If
                dtDatos = JalvoTec.ProductoDatos(Val(TextBox6.Tag))

                TextBox7.Text = dtDatos.Rows(0)("DESPRODUCTO")
                TextBox7.Tag = dtDatos.Rows(0)("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CType(dtDatos.Rows(0)("ULTIMOCOSTO"), Decimal)
                TxtMoneda8.Text = CType(dtDatos.Rows(0)("COSTOPP"), Decimal)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                Costo2 = CType(TxtMoneda18.Text, Decimal)
                CostoPP = CType(TxtMoneda8.Text, Decimal)
                If TextBox7.Tag <> TextBox5.Tag Then
                    Dim CotizProducto As Decimal
                    Dim CotizVenta As Decimal
                    CotizProducto = CType(TxtMoneda15.Text, Decimal)
                    CotizVenta = CType(TxtMoneda1.Text, Decimal)
                    Costo2 = (Costo2 * CotizProducto) / CotizVenta
                    CostoPP = (CostoPP * CotizProducto) / CotizVenta
                End If
                TxtMoneda4.TextoSQL(CType(Costo2, String))
                TxtMoneda8.TextoSQL(CType(CostoPP, String))
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                LimpiarDetalle()
                TextBox6.Focus()
            End If
        Else
            LimpiarDetalle()
            cmdGrabar.Focus()
        End If

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
        Dim Cantidad As Decimal
        Dim Existencia As Decimal
        Dim Costo As Decimal
        Dim Suma As Decimal
        Dim Mes As Integer
        Dim Anio As Integer
        Dim Dias As Integer
        Dim Fecha As String
        Cantidad = CType(TxtMoneda3.Text, Decimal)
        If cmdGrabar.Enabled Then
            If manejavenc = 1 Then
                Mes = CType(Fecha3.Text, Date).Month
                Anio = CType(Fecha3.Text, Date).Year
                Dias = DateTime.DaysInMonth(Anio, Mes)
                Fecha = Dias & "/" & Mes & "/" & Anio
                Existencia = JalvoTec.ProductoSucursalVencimiento(Val(TextBox6.Tag), TextBox1.Tag, TextBox36.Text, Fecha)
            Else
                Existencia = JalvoTec.ProductoSucursal(Val(TextBox6.Tag), TextBox1.Tag)
            End If
            Costo = CType(TxtMoneda4.Text, Decimal)
            Suma = System.Math.Round(Cantidad * Costo, Candecimales)
            TxtMoneda5.TextoSQL(CType(Suma, String))
        End If
    End Sub

    Private Sub ImprimirComprobante()
        reporte = New Reportes.imptransferencia
        reporte.SetDataSource(informe.ImpReposicion(Val(TextBox8.Text), Candecimales))

        Ver = New VerInformes
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    Public Sub CargarDetalle()
        detReposicion.Rows.Clear()
        Dim dt As DataTable
        dt = JalvoTec.DsRecorrerDetalle(Val(TextBox8.Text), TextBox2.Tag)
        LimpiarDetalle()
        Dim row As Integer
        Dim dc As DataGridCell
        Dim lastRowIndex As Integer
        Try
            For row = 0 To dt.Rows.Count - 1
                TextBox6.Tag = dt.Rows(row)("CODPRODUCTO")
                TextBox6.Text = dt.Rows(row)("CODIGO")
                TextBox7.Text = dt.Rows(row)("DESCRIPCION")
                TextBox7.Tag = dt.Rows(row)("CODMONEDA")
                Fecha3.Text = dt.Rows(row)("VENCIMIENTO")
                TextBox36.Text = dt.Rows(row)("LOTE")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CType(dt.Rows(row)("CANTIDAD"), Decimal)
                TxtMoneda4.Text = CType(dt.Rows(row)("COSTOULTIMO"), Decimal)
                TxtMoneda18.Text = CType(dt.Rows(row)("COSTOULTIMO"), Decimal)
                TxtMoneda8.Text = CType(dt.Rows(row)("COSTOPROMEDIO"), Decimal)
                TxtMoneda5.Text = System.Math.Round(CType(dt.Rows(row)("CANTIDAD"), Decimal) * CType(dt.Rows(row)("COSTOULTIMO"), Decimal), Candecimales)
                TxtMoneda7.Text = CType(dt.Rows(row)("VENTADIA"), Decimal)
                TxtMoneda10.Text = 0
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                MakeDataSet()
                LimpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detReposicion
            If detReposicion.Rows.Count <> 0 Then
                lastRowIndex = detReposicion.Rows.Count - 1
                dc = New DataGridCell(lastRowIndex, 0)
                dgDetalle.CurrentCell = dc
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        detReposicion = New DataTable("detReposicion")
        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodigo As New DataColumn("Codigo", GetType(System.String))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim colDescripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim colCostoUltimo As New DataColumn("CostoUltimo", GetType(System.String))
        Dim colCostoPromedio As New DataColumn("CostoPromedio", GetType(System.String))
        Dim colTotal As New DataColumn("Total", GetType(System.String))
        Dim colVencimiento As New DataColumn("vencimiento", GetType(System.String))
        Dim colLote As New DataColumn("Lote", GetType(System.String))
        Dim colVentaDia As New DataColumn("VentaDia", GetType(System.String))
        Dim colTransferencias As New DataColumn("Transferencias", GetType(System.String))
        Dim colExistencia As New DataColumn("Existencia", GetType(System.String))
        Dim colEliminar As New DataColumn("Eliminar", GetType(System.Boolean))
        detReposicion.Columns.Add(colLin)
        detReposicion.Columns.Add(colDescripcion)
        detReposicion.Columns.Add(colCodProducto)
        detReposicion.Columns.Add(colCodigo)
        detReposicion.Columns.Add(colCantidad)
        detReposicion.Columns.Add(colCostoUltimo)
        detReposicion.Columns.Add(colCostoPromedio)
        detReposicion.Columns.Add(colTotal)
        detReposicion.Columns.Add(colVencimiento)
        detReposicion.Columns.Add(colLote)
        detReposicion.Columns.Add(colVentaDia)
        detReposicion.Columns.Add(colTransferencias)
        detReposicion.Columns.Add(colExistencia)
        detReposicion.Columns.Add(colEliminar)
    End Sub

End Class
End Namespace
