Namespace Stock
Partial Public Class IngresoProductosDerivados2_0
    Inherits System.Windows.Forms.Form

    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    Dim cantidad As Decimal
    Dim costo As Decimal
    Dim i As Integer
    Dim estado As Integer

    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents dgProduccion As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda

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
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If Not TextBox4.Text = "" Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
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
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            Dim pd As New System.Drawing.Printing.PrintDocument()
                            pd.PrinterSettings.PrinterName = nomImpresora
                            If (Not pd.PrinterSettings.IsValid) Then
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

    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        Dim Ano As String

        If cmdGrabar.Enabled = False Then Exit Sub
        'SOLO VALIDAR SI ES UN NUEVO REGISTRO
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If

        'VERIFICAR QUE EL AÑO INGRESADO CORRESPONDA O NO AL ACTUAL
        Ano = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        Ano = CDate(Ano).Year
        If CDate(Fecha1.Text).Year > Ano Then
            MsgBox("El año ingresado es mayor al año del servidor...", vbInformation, "Validación de Fecha")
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

    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        Dim CodOrden As Long
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox11.Text = "" Then Exit Sub

        CodOrden = funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "ORDENPRODUCCIONDERIVADO", "CODCOMPROBANTE = " & Val(TextBox7.Tag) & " AND CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND NUMEROOP", TextBox11.Text)
        If CodOrden = 0 Then
            Mensaje("Orden de Producción no existe", WinPopup1)
            TextBox11.Tag = 0
            TextBox11.Text = ""
            TextBox11.Focus()
            Exit Sub
        End If
        TextBox11.Tag = CodOrden
        TextBox9.Tag = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ORDENPRODUCCIONDERIVADODETALLE", "CODORDENPRODUCCION", Val(TextBox11.Tag))
        If sentIngresoDerivadoProducto.DevuelveCantidad(Val(TextBox11.Tag), Val(TextBox9.Tag)) = 0 Then
            Mensaje("Orden de Producción de Pre-Mezcla para Derivados ya fue totalmente ingresada", WinPopup1)
            TextBox11.Tag = 0
            TextBox11.Text = ""
            TextBox9.Tag = 0
            TextBox11.Focus()
            Exit Sub
        End If

        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
        TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)

        If TextBox6.Text = "" Then
            TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "ORDENPRODUCCIONDERIVADO", "CODORDENPRODUCCION", CodOrden, EmpCodigo)
            TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
        Else
            If TextBox6.Tag <> funcion.Validar_Tabla("CODMONEDA", "ORDENPRODUCCIONDERIVADO", "CODORDENPRODUCCION", CodOrden, EmpCodigo) Then
                Mensaje("Orden de Producción con Moneda distinta a las ya ingresadas", WinPopup1)
                TextBox11.Tag = 0
                TextBox11.Text = ""
                TextBox9.Tag = 0
                TextBox9.Text = ""
                TextBox10.Text = ""
                TextBox11.Focus()
                Exit Sub
            End If
        End If
        TextBox6_Validated(Nothing, Nothing)
        TextBox9_Validated(Nothing, Nothing)
    End Sub

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Tag = 0 Then
            cantidad = sentIngresoDerivadoProducto.DevuelveCantidad(CLng(TextBox11.Tag), Val(TextBox9.Tag))
            costo = funcion.Descripcion_Tabla("''), (COSTO", "ORDENPRODUCCIONDERIVADODETALLE", "CODORDENPRODUCCION = " & Val(TextBox11.Tag) & " AND CODPRODUCTO = " & Val(TextBox9.Tag) & " --", "", EmpCodigo)
            TxtMoneda3.TextoSQL(cantidad)
            TxtMoneda4.TextoSQL(costo)
            TxtMoneda5.TextoSQL(Math.Round(cantidad * costo, canDecimalesRedondeo))
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        Dim MensajeVerifica As String
        If cmdGrabar.Enabled Then
            If Not IsNumeric(TxtMoneda3.Text) Then
                TxtMoneda3.TextoSQL(0)
            End If
            If Not IsNumeric(TxtMoneda4.Text) Then
                TxtMoneda4.TextoSQL(0)
            End If

            cantidad = TxtMoneda3.Text
            costo = TxtMoneda5.Text

            MensajeVerifica = sentIngresoDerivadoProducto.VerificaCantidad(Val(TextBox11.Tag), Val(TextBox9.Tag), cantidad, estado)

            Mensaje(MensajeVerifica, WinPopup1)
            If estado = 1 Then
                cantidad = sentIngresoDerivadoProducto.DevuelveCantidad(CLng(TextBox11.Tag), Val(TextBox9.Tag))
                TxtMoneda3.TextoSQL(cantidad)
                If cantidad > 0 Then
                    TxtMoneda3.Focus()
                Else
                    TextBox7.Focus()
                End If
                Exit Sub
            End If
            TxtMoneda4.TextoSQL(costo / cantidad)

        End If

    End Sub

    Public Sub CargaDetalle()
        Dim dt As New DataTable

        dt = sentIngresoDerivadoProducto.DrRecorrerDetalle(Val(TextBox1.Text))

        Dim intRow As Integer
        AgregarNuevaProduccion()
        dtProduccion.Rows.Clear()

        Try
            For intRow = 0 To dt.Rows.Count - 1
                TextBox7.Tag = dt.Rows(intRow)("CODCOMPROBANTE")
                TextBox7.Text = dt.Rows(intRow)("NUMCOMPROBANTE")
                TextBox11.Tag = dt.Rows(intRow)("CODORDENPRODUCCION")
                TextBox11.Text = dt.Rows(intRow)("NUMERO")
                TextBox9.Tag = dt.Rows(intRow)("CODPRODUCTO")
                TextBox9.Text = dt.Rows(intRow)("CODIGOBARRA")
                TextBox10.Text = dt.Rows(intRow)("DESPRODUCTO")
                cantidad = dt.Rows(intRow)("CANTIDAD")
                costo = dt.Rows(intRow)("COSTO")
                TxtMoneda3.TextoSQL(CStr(cantidad))
                TxtMoneda4.TextoSQL(CStr(costo))
                costo = costo * cantidad
                TxtMoneda5.TextoSQL(CStr(costo))
                MakeDataSetProduccion()
                AgregarNuevaProduccion()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dt.Dispose()
            MakeDataStyleProduccion()
            If Not dtProduccion.Rows.Count = 0 Then
                dgProduccion.DataSource = dtProduccion
                dgProduccion.CurrentCell = New DataGridCell(dtProduccion.Rows.Count - 1, 0)
            Else
                dgProduccion.TableStyles.Clear()
                dgProduccion.DataSource = Nothing
            End If
            cmdNuevo.Focus()
        End Try
    End Sub

#Region "DETALLE DE PRODUCCION"

    Private Sub MakeTableProduccion()
        dtProduccion = New DataTable("dtProduccion")

        Dim ColLinea As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim ColCodComprobante As DataColumn = New DataColumn("CODCOMPROBANTE", GetType(Long))
        Dim ColComprobante As DataColumn = New DataColumn("COMPROBANTE", GetType(String))
        Dim ColCodOrden As DataColumn = New DataColumn("CODORDEN", GetType(Long))
        Dim ColOrden As DataColumn = New DataColumn("ORDEN", GetType(String))
        Dim ColCodProducto As DataColumn = New DataColumn("CODPRODUCTO", GetType(Integer))
        Dim ColCodigoBarra As DataColumn = New DataColumn("CODIGOBARRA", GetType(String))
        Dim ColProducto As DataColumn = New DataColumn("PRODUCTO", GetType(String))
        Dim ColMedida As DataColumn = New DataColumn("MEDIDA", GetType(String))
        Dim ColCantidad As DataColumn = New DataColumn("CANTIDAD", GetType(String))
        Dim ColCosto As DataColumn = New DataColumn("COSTO", GetType(String))
        Dim ColTotal As DataColumn = New DataColumn("TOTAL", GetType(String))

        dtProduccion.Columns.Add(ColLinea)
        dtProduccion.Columns.Add(ColCodComprobante)
        dtProduccion.Columns.Add(ColComprobante)
        dtProduccion.Columns.Add(ColCodOrden)
        dtProduccion.Columns.Add(ColOrden)
        dtProduccion.Columns.Add(ColCodProducto)
        dtProduccion.Columns.Add(ColCodigoBarra)
        dtProduccion.Columns.Add(ColProducto)
        dtProduccion.Columns.Add(ColMedida)
        dtProduccion.Columns.Add(ColCantidad)
        dtProduccion.Columns.Add(ColCosto)
        dtProduccion.Columns.Add(ColTotal)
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
            dtProduccion.Rows(Linea)("TOTAL") = TxtMoneda5.Text
            Linea = -1
            EstadoDetalle = 0
        Else
            i = dtProduccion.Rows.Count + 1
            dtProduccion.Rows.Add(dtProduccion.NewRow())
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
            dtProduccion.Rows(i - 1)("TOTAL") = TxtMoneda5.Text
        End If

        Totales()
    End Sub


#End Region


End Class
End Namespace
