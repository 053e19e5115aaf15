Imports BD.Datos
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class IngresoProductoFabrica
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgProduccion As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda

    Dim dtproductos As DataTable

    Dim Linea, EstadoDetalle As Integer
    Dim cantidad, costo As Decimal
    Dim i As Integer
    Dim estado As Integer

    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then
            If Not TextBox3.Tag = 0 Then
                If funcion.Descripcion_Tabla("PRODUCCIONES", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en la producción, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
                nomImpresora = ""
                Dim huboError As Boolean = False
                Try

                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                             " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                             " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                                  " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If

                    If TextBox4.Text <> "" Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If (Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                                  " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)) Then
                            TextBox4.Text = ""
                        End If
                    End If

                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    huboError = True
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    'Consultamos si la maquina tiene definida alguna impresora
                    If huboError Then
                        TextBox3.Focus()
                    ElseIf TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    ElseIf nomImpresora = "" Or nomImpresora = "0" Then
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
                End Try
            End If
        Else
            nomImpresora = ""
            TextBox4.Text = ""
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim Mes, Ano As String
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If cmdGrabar.Enabled = False Then Exit Sub
        If ControlFechaCierre(Fecha1.FechaCadena) = False Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If
        'Obtenemos la fecha del servidor para controlar que no ingresen
        'fechas mayores a la del servidor
        Ano = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)).Year
        If CDate(Fecha1.Text).Year > Ano Then
            MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Fecha1.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label13, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled = True Then
            If TextBox6.Text.Trim = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
                DecimalMoneda()
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim Label As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox11.Text = "" Then Exit Sub
        Dim Codigo As Long
        Codigo = funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "ORDENPRODUCCIONFABRICA", "CODCOMPROBANTE = " & Val(TextBox7.Tag) & _
                                                   " AND CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND NUMEROOP", TextBox11.Text)
        If Codigo = 0 Then
            Mensaje("Orden de Producción no existe", WinPopup1)
            TextBox11.Tag = 0
            TextBox11.Text = ""
            TextBox11.Focus()
            Exit Sub
        Else
            TextBox11.Tag = Codigo
            dtproductos = sentIngresoProductoFabrica.ProductoDatos(Codigo)
            If dtproductos.Rows.Count > 0 Then
                Dim Prod, x As Long
                For x = 0 To dtproductos.Rows.Count - 1
                    TextBox11.Tag = Codigo
                    Prod = dtproductos.Rows(x).Item("CODPRODUCTO")
                    TextBox7.Tag = dtproductos.Rows(x).Item("CODCOMPROBANTE")
                    TextBox7.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(TextBox7.Tag), EmpCodigo)
                    TextBox11.Text = dtproductos.Rows(x).Item("NROORDEN")
                    'CODIGO DE BARRA
                    TextBox9.Tag = Prod
                    TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    'codigo moneda
                    If TextBox6.Text = "" Then
                        TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "ORDENPRODUCCIONFABRICA", "CODORDENPRODUCCION", Codigo, EmpCodigo)
                        TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
                        Label13.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)

                    Else
                        'cotizacion
                    End If
                    TextBox6_Validated(Nothing, Nothing)
                    TextBox9_Validated(Nothing, Nothing)
                    TxtMoneda3_Validated(Nothing, Nothing)
                    AgregarProduccion()
                Next
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Tag = 0 Then
            cantidad = sentIngresoProductoFabrica.DevuelveCantidad(TextBox11.Tag, Val(TextBox9.Tag))
            costo = funcion.Descripcion_Tabla("''), (COSTO", "ORDENPRODUCCIONDETALLEFABRICA", "CODORDENPRODUCCION = " & Val(TextBox11.Tag) & " AND CODPRODUCTO = " & Val(TextBox9.Tag) & " --", "", EmpCodigo)
            TxtMoneda3.TextoSQL(cantidad)
            TxtMoneda4.TextoSQL(costo)
            TxtMoneda5.TextoSQL(cantidad * costo)
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled = True Then
            If Not IsNumeric(TxtMoneda3.Text) Then
                TxtMoneda3.TextoSQL(0)
            End If
            If Not IsNumeric(TxtMoneda4.Text) Then
                TxtMoneda4.TextoSQL(0)
            End If
            cantidad = CDec(TxtMoneda3.Text)
            costo = CDec(TxtMoneda4.Text)
            Mensaje(sentIngresoProductoFabrica.VerificaCantidad(Val(TextBox11.Tag), Val(TextBox9.Tag), cantidad, estado), WinPopup1)
            If estado = 1 Then
                cantidad = sentIngresoProductoFabrica.DevuelveCantidad(TextBox11.Tag, Val(TextBox9.Tag))
                TxtMoneda3.TextoSQL(cantidad)
                If cantidad > 0 Then
                    TxtMoneda3.Focus()
                Else
                    TextBox7.Focus()
                End If
            End If
            TxtMoneda5.TextoSQL(cantidad * costo)
        End If
    End Sub

    Sub CargaDetalle()
        Dim dtBuscar As New DataTable
        dtBuscar = sentIngresoProductoFabrica.DrRecorrerDetalle(Val(TextBox1.Text))
        AgregarNuevaProduccion()
        dtProduccion.Rows.Clear()
        Dim c As Integer
        Try
            For c = 0 To dtBuscar.Rows.Count - 1
                TextBox7.Tag = dtBuscar.Rows(c).Item("CODCOMPROBANTE")
                TextBox7.Text = dtBuscar.Rows(c).Item("NUMCOMPROBANTE")
                TextBox11.Tag = dtBuscar.Rows(c).Item("CODORDENPRODUCCION")
                TextBox11.Text = dtBuscar.Rows(c).Item("NUMERO")
                TextBox9.Tag = dtBuscar.Rows(c).Item("CODPRODUCTO")
                TextBox9.Text = dtBuscar.Rows(c).Item("CODIGOBARRA")
                TextBox10.Text = dtBuscar.Rows(c).Item("DESPRODUCTO")
                cantidad = dtBuscar.Rows(c).Item("CANTIDAD")
                costo = dtBuscar.Rows(c).Item("COSTO")
                TxtMoneda3.TextoSQL(cantidad)
                TxtMoneda4.TextoSQL(costo)
                costo = Math.Round(costo * cantidad, 5)
                TxtMoneda5.TextoSQL(costo)
                MakeDataSetProduccion()
                AgregarNuevaProduccion()
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dtBuscar.Dispose()
            MakeDataStyleProduccion()
            If dtProduccion.Rows.Count <> 0 Then
                dgProduccion.DataSource = dtProduccion
                Dim o As Integer = dtProduccion.Rows.Count - 1
                Dim c1 As New DataGridCell(o, 0)
                dgProduccion.CurrentCell = c1
            Else
                dgProduccion.TableStyles.Clear()
                dgProduccion.DataSource = Nothing
            End If
            cmdNuevo.Focus()
        End Try
    End Sub

    Private Sub MakeTableProduccion()
        Dim cLinea As DataColumn, cCodcomprobante As DataColumn
        Dim cComprobante As DataColumn, cCodorden As DataColumn
        Dim cOrden As DataColumn, cCodProducto As DataColumn
        Dim cCodigoBarra As DataColumn, cProducto As DataColumn
        Dim cMedida As DataColumn
        Dim cCantidad As DataColumn, cCosto As DataColumn, cTotal As DataColumn

        dtProduccion = New DataTable("dtProduccion")

        cLinea = New DataColumn("LIN", Type.GetType("System.Int64"))
        cCodcomprobante = New DataColumn("CODCOMPROBANTE", Type.GetType("System.Int64"))
        cComprobante = New DataColumn("COMPROBANTE", Type.GetType("System.String"))
        cCodorden = New DataColumn("CODORDEN", Type.GetType("System.Int64"))
        cOrden = New DataColumn("ORDEN", Type.GetType("System.String"))
        cCodProducto = New DataColumn("CODPRODUCTO", Type.GetType("System.Int32"))
        cCodigoBarra = New DataColumn("CODIGOBARRA", Type.GetType("System.String"))
        cProducto = New DataColumn("PRODUCTO", Type.GetType("System.String"))
        cMedida = New DataColumn("MEDIDA", Type.GetType("System.String"))
        cCantidad = New DataColumn("CANTIDAD", Type.GetType("System.String"))
        cCosto = New DataColumn("COSTO", Type.GetType("System.String"))
        cTotal = New DataColumn("TOTAL", Type.GetType("System.String"))

        dtProduccion.Columns.Add(cLinea)
        dtProduccion.Columns.Add(cCodcomprobante)
        dtProduccion.Columns.Add(cComprobante)
        dtProduccion.Columns.Add(cCodorden)
        dtProduccion.Columns.Add(cOrden)
        dtProduccion.Columns.Add(cCodProducto)
        dtProduccion.Columns.Add(cCodigoBarra)
        dtProduccion.Columns.Add(cProducto)
        dtProduccion.Columns.Add(cMedida)
        dtProduccion.Columns.Add(cCantidad)
        dtProduccion.Columns.Add(cCosto)
        dtProduccion.Columns.Add(cTotal)

    End Sub

    Private Sub MakeDataSetProduccion()
        If EstadoDetalle = 2 Then
            dtProduccion.Rows(Linea)("CODCOMPROBANTE") = Val(TextBox7.Tag)
            dtProduccion.Rows(Linea)("COMPROBANTE") = TextBox7.Text
            dtProduccion.Rows(Linea)("CODORDEN") = Val(TextBox11.Tag)
            dtProduccion.Rows(Linea)("ORDEN") = TextBox11.Text
            dtProduccion.Rows(Linea)("CODPRODUCTO") = Val(TextBox9.Tag)
            dtProduccion.Rows(Linea)("CODIGOBARRA") = TextBox9.Text
            dtProduccion.Rows(Linea)("PRODUCTO") = TextBox10.Text
            dtProduccion.Rows(Linea)("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON P.CODMEDIDA = U.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
            dtProduccion.Rows(Linea)("CANTIDAD") = TxtMoneda3.Text
            dtProduccion.Rows(Linea)("COSTO") = TxtMoneda4.Text
            dtProduccion.Rows(Linea)("TOTAL") = CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text)
            Linea = -1
            EstadoDetalle = 0
        Else
            i = dtProduccion.Rows.Count + 1
            dtProduccion.Rows.Add(dtProduccion.NewRow)
            dtProduccion.Rows(i - 1)("LIN") = i
            dtProduccion.Rows(i - 1)("CODCOMPROBANTE") = Val(TextBox7.Tag)
            dtProduccion.Rows(i - 1)("COMPROBANTE") = TextBox7.Text
            dtProduccion.Rows(i - 1)("CODORDEN") = Val(TextBox11.Tag)
            dtProduccion.Rows(i - 1)("ORDEN") = TextBox11.Text
            dtProduccion.Rows(i - 1)("CODPRODUCTO") = Val(TextBox9.Tag)
            dtProduccion.Rows(i - 1)("CODIGOBARRA") = TextBox9.Text
            dtProduccion.Rows(i - 1)("PRODUCTO") = TextBox10.Text
            dtProduccion.Rows(i - 1)("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON P.CODMEDIDA = U.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
            dtProduccion.Rows(i - 1)("CANTIDAD") = TxtMoneda3.Text
            dtProduccion.Rows(i - 1)("COSTO") = TxtMoneda4.Text
            dtProduccion.Rows(i - 1)("TOTAL") = CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text)
        End If
        Totales()
    End Sub
End Class
End Namespace
