Namespace Stock
Partial Public Class ApoyoSocialVale
    Inherits System.Windows.Forms.Form

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, txtNumSucursal, lblDescripSucursal, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If txtNumSucursal.Text <> "" Then
            Me.codSucursalPertenece = SucCodigo
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If Me.cmdGrabar.Enabled And Me.TextBox3.ReadOnly = False And Me.cmdGrabar.Text <> "&Grabar Mod." Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If
                    If Textbox4.Text <> "" Then
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        If (Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)) Then
                            Textbox4.Text = ""
                        End If
                    End If
                Catch ex As Exception
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    If Textbox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            Dim PrintDoc As New System.Drawing.Printing.PrintDocument
                            PrintDoc.PrinterSettings.PrinterName = nomImpresora
                            If PrintDoc.PrinterSettings.IsValid = False Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            PrintDoc.Dispose()
                        End If
                    End If
                End Try
            Else
                TextBox13.Tag = 0
                TextBox3.Text = ""
                TextBox3.Tag = 0
                TextBox9.Text = ""
                TextBox9.Tag = 0
                TextBox5.Text = ""
                TextBox5.Tag = 0
                TxtMoneda3.Text = ""
                TxtMoneda3.Tag = 0
                TextBox12.Text = ""
                TextBox12.Tag = 0
                TxtMoneda1.Text = ""
                TxtMoneda1.Tag = 0
                TxtMoneda5.Text = ""
                TxtMoneda5.Tag = 0
                TxtMoneda7.Text = ""
                TxtMoneda7.Tag = 0
                TxtMoneda8.Text = ""
                TxtMoneda8.Tag = 0
                TextBox8.Text = ""
                nomImpresora = ""
                Textbox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "CODCOMPROBANTE = " & TextBox3.Tag & " " & "AND NUMAJUSTE", Textbox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de comprobante ya existe", WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje((funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox7, Me.Label29, "CODCLIENTE", "CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "NUMCLIENTE", EmpCodigo)), WinPopup1)
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then Exit Sub
        Dim MontoDonacion As Decimal
        Dim CostoVale As Decimal = funcion.Validar_Tabla_Sin_Empresa("MONTODISPONIBLE", "VALESUCURSAL", "CODVALE", TextBox13.Tag)
        Dim Servicio As Decimal
        Servicio = TxtMoneda19.Text
        MontoDonacion = TxtMoneda3.Text
        If cmdGrabar.Enabled = True Then
            If MontoDonacion > Servicio Then
                Mensaje("El monto de la donación no puede superar el precio del servicio", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
                Exit Sub
            End If
            If MontoDonacion > CostoVale Then
                Mensaje("El monto de la donación no puede superar el precio asignado a la sucursal", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.Validated
    End Sub

    Public Sub CargarDetalle()
        Dim dt As DataTable
        Dim i As Integer
        detAjustes.Rows.Clear()
        dt = sentApoyoSocial.DsRecorrerDetalle(CLng(Val(TextBox1.Text)))
        limpiarDetalle()
        Try
            For i = 0 To dt.Rows.Count - 1
                Me.TextBox9.Tag = dt.Rows(i).Item("CODPROVEEDOR")
                Me.TextBox9.Text = dt.Rows(i).Item("NUMPROVEEDOR")
                Me.TextBox10.Text = dt.Rows(i).Item("DESPROVEEDOR")
                'calcula el precio
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                Me.TxtMoneda3.Text = CDec(dt.Rows(i).Item("MONTO"))
                Me.TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                Me.TextBox13.Tag = dt.Rows(i).Item("CODVALE")
                MakeDataSet()
                limpiarDetalle()
            Next i
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes
            If detAjustes.Rows.Count <> 0 Then
                Dim numero As Integer = detAjustes.Rows.Count - 1
                Dim LineaInicial As New DataGridCell(numero, 0)
                dgDetalle.CurrentCell = LineaInicial
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        detAjustes = New DataTable("detAjustes")
        'se generan todas las columnas del objeto 
        Dim dt_col_Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim dt_col_codigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim dt_col_codproveedor As DataColumn = New DataColumn("CodProveedor", GetType(Long))
        Dim dt_col_Descripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim dt_col_monto As DataColumn = New DataColumn("Monto", GetType(String))
        Dim dt_col_CodVale As DataColumn = New DataColumn("CodVale", GetType(Short))
        detAjustes.Columns.Add(dt_col_Lin)
        detAjustes.Columns.Add(dt_col_codigo)
        detAjustes.Columns.Add(dt_col_Descripcion)
        detAjustes.Columns.Add(dt_col_codproveedor)
        detAjustes.Columns.Add(dt_col_monto)
        detAjustes.Columns.Add(dt_col_CodVale)
    End Sub

    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(Linea - 1).Item("CodProveedor") = TextBox9.Tag
            detAjustes.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(Linea - 1).Item("Monto") = TxtMoneda3.Text
            detAjustes.Rows(Linea - 1).Item("CodVale") = TextBox13.Tag
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim nuevarow As DataRow
            Dim numlinea As Integer
            numlinea = detAjustes.Rows.Count + 1
            nuevarow = detAjustes.NewRow
            nuevarow("Lin") = numlinea
            detAjustes.Rows.Add(nuevarow)
            detAjustes.Rows(numlinea - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(numlinea - 1).Item("CodProveedor") = TextBox9.Tag
            detAjustes.Rows(numlinea - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(numlinea - 1).Item("Monto") = TxtMoneda3.Text
            detAjustes.Rows(numlinea - 1).Item("CodVale") = TextBox13.Tag
        End If
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detAjustes"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False

        'columna 1
        Dim column As New DataGridTextBoxColumn
        column.MappingName = "Lin"
        column.HeaderText = "Nº"
        column.Width = 50
        estilo.GridColumnStyles.Add(column)
        'columna 2
        column = New DataGridTextBoxColumn
        column.MappingName = "Codigo"
        column.HeaderText = "Donante"
        column.Width = 100
        estilo.GridColumnStyles.Add(column)
        'columna 3
        column = New DataGridTextBoxColumn
        column.MappingName = "Descripcion"
        column.HeaderText = ""
        column.Width = Me.Width - 400
        estilo.GridColumnStyles.Add(column)
        'columna 4
        column = New DataGridTextBoxColumn
        column.MappingName = "Monto"
        column.HeaderText = "Monto"
        column.Width = 100
        column.Alignment = HorizontalAlignment.Right
        estilo.GridColumnStyles.Add(column)

        estilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub CargarLinea()
        TextBox9.Text = detAjustes.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = detAjustes.Rows(Linea - 1).Item("CodProveedor")
        TextBox10.Text = detAjustes.Rows(Linea - 1).Item("Descripcion")
        TextBox13.Tag = detAjustes.Rows(Linea - 1).Item("CodVale")
        TxtMoneda3.TextoSQL(CDec(detAjustes.Rows(Linea - 1).Item("Monto")))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If IsNumeric(TxtMoneda3.Text) = False Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        Dim i As Long
        Dim cant As Long
        cant = detAjustes.Rows.Count
        For i = 1 To cant
            If EstadoDetalle = 2 And i <> Linea Then
                If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()
        If detAjustes.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            Exit Sub
        End If
        dgDetalle.DataSource = detAjustes
        Dim numero As Integer = detAjustes.Rows.Count - 1
        Dim LineaInicial As New DataGridCell(numero, 0)
        dgDetalle.CurrentCell = LineaInicial
    End Sub

    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                Dim i As Integer = Linea - 1
                Linea = 0
                Try
                    detAjustes.Rows.Item(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                For i = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(i).Item("Lin") = i + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim numero As Integer = detAjustes.Rows.Count - 1
            Dim LineaInicial As New DataGridCell(numero, 0)
            dgDetalle.CurrentCell = LineaInicial
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    'TOMA LOS VALORES DE LA GRID
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dgTemp As DataGrid = CType(sender, DataGrid)
            Dim hi As DataGrid.HitTestInfo = dgTemp.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hi.Row, 0)
            dgDetalle.Select(hi.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            Me.TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()
        Dim i As Integer
        Dim monto As Decimal
        Dim total As Decimal
        Dim cant As Long
        cant = detAjustes.Rows.Count
        For i = 1 To cant
            monto = detAjustes.Rows(i - 1).Item("Monto")
            total = total + monto
        Next
        TxtMoneda6.Text = total
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)

        verPrecio()
        Dim Servicio As Decimal
        Dim TotalAgregados As Decimal
        Dim Diferencia As Decimal
        Servicio = TxtMoneda19.Text
        TotalAgregados = TxtMoneda6.Text
        If Servicio < TotalAgregados Then
            Mensaje("la suma de los importes no debe ser mayor al precio del producto", Nothing)
            TextBox9.Focus()
        Else
            Diferencia = Servicio - TotalAgregados
            TxtMoneda12.Text = Diferencia
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        End If
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Select Case CShort(Asc(e.KeyChar))
            Case Asc("*")
                If Me.cmdGrabar.Enabled = True Then
                    Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", " PRODUCTOACTIVO = 1 and (ACTUALIZARSTOCK = 0 OR CODLINEA = 2) AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox2.Tag = Campo_clave_tablas
                        TextBox2.Text = Campo_numero_tablas
                        Label7.Text = Campo_descripcion_tablas
                    End If
                End If
                e.Handled = True
            Case Asc(Chr(Keys.Enter))
                TextBox9.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

End Class
End Namespace
