Option Compare Text

Imports Funcion.Funcion
Imports SentComprasRecepcion.ComprasRecepcion
Imports BD.Serus

Namespace stock
Partial Public Class ComprasRecepcion
    Inherits System.Windows.Forms.Form



#Region " Windows Form Designer generated code "

#End Region

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim L20 As New Label
        If Me.TextBox9.Text.Trim.Length > 0 Then
            If TextBox11.Tag = 0 Then
                Dim valor As String = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox9, L20, "CODPRODUCTO", "PRODUCTOS WHERE CODPRODUCTO IN(SELECT CODPRODUCTO FROM COMPRAS C INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND CODIGOBARRA = '" & Replace(Me.TextBox9.Text, "'", "''") & "') AND CODEMPRESA = " & EmpCodigo & " --", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo)
                Mensaje(valor)
            Else
                Dim valor As String = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox9, L20, "CODPRODUCTO", "PRODUCTOS WHERE CODPRODUCTO IN(SELECT CODPRODUCTO FROM COMPRAS C INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND CODIGOBARRA = '" & Replace(Me.TextBox9.Text, "'", "''") & "' AND C.CODCOMPRA = " & Val(Me.TextBox11.Tag) & ") AND CODEMPRESA = " & EmpCodigo & " --", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo)
                Mensaje(valor)
            End If
            TextBox10.Text = L20.Text
            If TextBox9.Text <> "" Then
                TxtMoneda3.TextoSQL(sentComprasRecepcion.DevuelveCantidad(TextBox11.Tag, TextBox9.Tag))
            End If
            dr = sentComprasRecepcion.TraeDatosProductoFactura(TextBox11.Tag, TextBox9.Tag)

            Try
                If dr.HasRows Then
                    While dr.Read
                        CType(Me.TxtMoneda4, Windows.Forms.TextBox).Text = dr.Item("costoprorrateado")
                        CType(Me.TxtMoneda7, Windows.Forms.TextBox).Text = dr.Item("costobruto")
                        CType(Me.TxtMoneda19, Windows.Forms.TextBox).Text = dr.Item("preciomay")
                        CType(Me.TxtMoneda21, Windows.Forms.TextBox).Text = dr.Item("preciomin")
                        CType(Me.TxtMoneda17, Windows.Forms.TextBox).Text = dr.Item("PORCENTAJEIVA")
                        CType(Me.TxtMoneda20, Windows.Forms.TextBox).Text = dr.Item("COHEFICIENTEIVA")
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        Me.TextBox10.Tag = dr.Item("codmoneda")
                    End While
                    dr.Close()
                Else
                    dr.Close()

                    Dim DsProductos As New DataSet
                    DsProductos.Dispose()
                    DsProductos.Clear()
                    'Aqui se traen los datos de un articulo
                    DsProductos = sentComprasRecepcion.Productos_Datos(Me.TextBox9.Tag, EmpCodigo, SucCodigo)

                    'Actualizo los Valores para que pueda hacer las Validaciones
                    LimpiarDatabinds()

                    With Me.TxtMoneda4
                        .DataBindings.Add(New Binding("Text", DsProductos, "Table.ULTIMOCOSTO"))
                    End With

                    With Me.TxtMoneda7
                        .DataBindings.Add(New Binding("Text", DsProductos, "Table.ULTIMOCOSTO"))
                    End With

                    With Me.TextBox10
                        .DataBindings.Add(New Binding("Tag", DsProductos, "Table.CODMONEDA"))
                    End With

                    With Me.TxtMoneda19
                        .DataBindings.Add(New Binding("Text", DsProductos, "Table.PRECIOMAY"))
                    End With

                    With Me.TxtMoneda21
                        .DataBindings.Add(New Binding("Text", DsProductos, "Table.PRECIOMIN"))
                    End With

                    With Me.TxtMoneda17
                        .DataBindings.Add(New Binding("Text", DsProductos, "Table.PORCENTAJEIVA"))
                    End With

                    With Me.TxtMoneda20
                        .DataBindings.Add(New Binding("Text", DsProductos, "Table.COHEFICIENTEIVA"))
                    End With
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    calcularPrecio = True
                End If
            Finally
                If Not dr.IsClosed Then dr.Close()
            End Try
        
        End If


    End Sub

    Private Sub dgRecepcion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgRecepcion.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
        Else
            Try
                Dim hti As DataGrid.HitTestInfo
                Dim dg As DataGrid = CType(sender, DataGrid)

                hti = dg.HitTest(e.X, e.Y)
                Linea = dgRecepcion.Item(hti.Row, 0)
                dgRecepcion.Select(hti.Row)
                CargarLineaRecepcion()
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        Dim cantidad, costo As Decimal
        cantidad = CType(TxtMoneda3.Text, Decimal)
        costo = CType(TxtMoneda4.Text, Decimal)
        If TxtMoneda17.Text.Length = 0 OrElse CType(TxtMoneda17.Text, Double) = 0 Then
            TxtMoneda5.TextoSQL(cantidad * costo)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda5.Text = 0
            TxtMoneda6.TextoSQL(cantidad * costo)
        End If
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then
            Me.TxtMoneda19.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda3.Focus()
            Case Keys.Down
                Me.TxtMoneda19.Focus()

        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then
            Me.TxtMoneda6.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda5.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then
            Me.TxtMoneda21.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()
            Case Keys.Down
                Me.TxtMoneda21.Focus()

        End Select
    End Sub

    Private Sub txtmoneda21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda21.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then
            Me.TextBox12.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda19.Focus()
            Case Keys.Down
                Me.TextBox12.Focus()
        End Select
    End Sub

    '/..................................................
    '/ Porcentajes de Precio
    '/..................................................


    Sub CargaPorcentajePrecio()
        dr = sentComprasRecepcion.drPorcentajePrecio(Val(Me.TextBox1.Text))

        LimpiarPorcentajePrecio()
        Try
            While dr.Read
                Me.TextBox18.Tag = dr.Item("CODTIPOCLIENTE")
                TextBox18.Text = dr.Item("NUMTIPOCLIENTE")
                Label48.Text = dr.Item("DESTIPOCLIENTE")
                TxtMoneda22.TextoSQL(dr.Item("PORCENTAJE"))

                Call MakeDataSetPorcentajePrecio()
                Call AgregarNuevoPorcentaje()

            End While

        Finally
            dr.Close()
            MakeDataStylePorcentajePrecio()
            Try
                If detPorcentajePrecio.Rows.Count Then
                    dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")
                    Dim lastRowNumber As Integer = detPorcentajePrecio.Rows.Count - 1
                    Dim cellLast As New DataGridCell(lastRowNumber, 0)
                    dgPorcentajePrecio.CurrentCell = cellLast
                Else
                    dgPorcentajePrecio.TableStyles.Clear()
                    dgPorcentajePrecio.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub


    Private Function MakeTablePorcentajePrecio()

        detPorcentajePrecio = New DataTable("detPorcentajePrecio")

        Dim col0 As New DataColumn("Lin", GetType(Long))
        Dim col1 As New DataColumn("CodTipoCliente", GetType(Long))
        Dim col2 As New DataColumn("TipoCliente", GetType(String))
        Dim col3 As New DataColumn("DesTipoCliente", GetType(String))
        Dim col4 As New DataColumn("Porcentaje", GetType(String))

        detPorcentajePrecio.Columns.Add(col0)
        detPorcentajePrecio.Columns.Add(col1)
        detPorcentajePrecio.Columns.Add(col2)
        detPorcentajePrecio.Columns.Add(col3)
        detPorcentajePrecio.Columns.Add(col4)


    End Function
    Private Function MakeDataSetPorcentajePrecio()
        If Not myDataSet2.Tables.Contains("detPorcentajePrecio") Then
            myDataSet2.Tables.Add(detPorcentajePrecio)
        End If

        If EstadoDetalle5 = 2 Then
            detPorcentajePrecio.Rows(Linea_5 - 1)("CodTipoCliente") = Me.TextBox18.Tag
            detPorcentajePrecio.Rows(Linea_5 - 1)("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(Linea_5 - 1)("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(Linea_5 - 1)("Porcentaje") = CType(Me.TxtMoneda22, Windows.Forms.TextBox).Text
            Linea_5 = 0
            EstadoDetalle5 = 0
        Else
            Dim nLinea As Integer = detPorcentajePrecio.Rows.Count + 1
            Dim drw As DataRow = detPorcentajePrecio.NewRow()
            drw("Lin") = nLinea
            detPorcentajePrecio.Rows.Add(drw)
            detPorcentajePrecio.Rows(nLinea - 1)("CodTipoCliente") = Me.TextBox18.Tag
            detPorcentajePrecio.Rows(nLinea - 1)("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(nLinea - 1)("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(nLinea - 1)("Porcentaje") = CType(Me.TxtMoneda22, Windows.Forms.TextBox).Text
        End If

    End Function
    Private Function MakeDataStylePorcentajePrecio()
        Dim clearStyle As New DataGridTableStyle

        clearStyle.MappingName = "detPorcentajePrecio"
        clearStyle.AlternatingBackColor = Color.LightGray

        Dim TextCol As New DataGridTextBoxColumn

        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Línea"
        TextCol.Width = 0
        clearStyle.GridColumnStyles.Add(TextCol)

        'This Adds a Column Of Text to the DataGrid
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesTipoCliente"
        TextCol.HeaderText = "Tipo de Cliente"
        TextCol.Width = 180
        clearStyle.GridColumnStyles.Add(TextCol)

        'This Adds a Column Of Text to the DataGrid
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Porcentaje"
        TextCol.HeaderText = "Porcentaje"
        TextCol.Width = 80
        clearStyle.GridColumnStyles.Add(TextCol)

        'This Adds to the Current Style A Selection Back Color
        clearStyle.SelectionBackColor = Color.PaleGreen
        dgPorcentajePrecio.ReadOnly = True

        dgPorcentajePrecio.TableStyles.Clear()


        'Add The Style
        dgPorcentajePrecio.TableStyles.Add(clearStyle)
    End Function
    Sub AgregarNuevoPorcentaje()

        TextBox18.Text = ""
        TxtMoneda22.Text = ""
        Label48.Text = ""
        TextBox18.Focus()

    End Sub

    Sub AgregarPorcentaje()

        If TextBox18.Text = "" Then
            Mensaje("Ingrese un tipo de Cliente")
            TextBox18.Focus()
            Exit Sub
        End If

        If CType(Me.TxtMoneda22, Windows.Forms.TextBox).Text = "" Then
            Mensaje("Ingrese un porcentaje")
            TxtMoneda22.Focus()
            Exit Sub
        End If

        If Val(CType(Me.TxtMoneda22, Windows.Forms.TextBox).Text) = 0 Then
            Mensaje("El porcentaje no puede ser 0")
            TxtMoneda22.Focus()
            Exit Sub
        End If

        If EstadoDetalle5 <> 2 Then
            Dim i As Integer

            For i = 0 To detPorcentajePrecio.Rows.Count - 1
                If detPorcentajePrecio.Rows(i).Item("TIPOCLIENTE") = TextBox18.Text Then
                    Mensaje("Este tipo de Cliente ya ha sido ingresado")
                    AgregarNuevoPorcentaje()
                    Exit Sub
                End If
            Next

        End If

        MakeDataSetPorcentajePrecio()
        MakeDataStylePorcentajePrecio()
        dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")

        Dim lineUno = (detPorcentajePrecio.Rows.Count) - 1
        Dim cellUno As New DataGridCell(lineUno, 0)
        dgPorcentajePrecio.CurrentCell = cellUno

        AgregarNuevoPorcentaje()

    End Sub

    Private Sub EliminarPorcentajePrecio()

        If Linea_5 Then
            Dim frm As New frmMensaje
            Dim a As Integer

            frm.lblMensaje.Text = "Desea eliminar este Porcentaje?"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then

                Dim myDataSet As New DataSet
                a = Linea_5 - 1
                Linea_5 = 0
                Try
                    detPorcentajePrecio.Rows(a).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!")
                End Try

                For a = 0 To detPorcentajePrecio.Rows.Count - 1
                    detPorcentajePrecio.Rows(a)("Lin") = a + 1
                Next
                EstadoDetalle5 = 0
            Else
                dgPorcentajePrecio.UnSelect(dgPorcentajePrecio.CurrentRowIndex)
            End If

            frm.Dispose()
        End If

        If detPorcentajePrecio.Rows.Count Then
            dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")

            Dim lineUno = (detPorcentajePrecio.Rows.Count) - 1
            Dim cellUno As New DataGridCell(lineUno, 0)
            dgPorcentajePrecio.CurrentCell = cellUno
        Else
            dgPorcentajePrecio.TableStyles.Clear()
            dgPorcentajePrecio.DataSource = Nothing
        End If

        AgregarNuevoPorcentaje()
    End Sub


    Private Sub CargarLineaPorcentajePrecio()

        Me.TextBox18.Tag = detPorcentajePrecio.Rows(Linea_5 - 1)("CodTipoCliente")
        TextBox18.Text = detPorcentajePrecio.Rows(Linea_5 - 1)("TipoCliente")
        Label48.Text = detPorcentajePrecio.Rows(Linea_5 - 1)("DesTipoCliente")
        Dim dPorcentaje As Decimal = detPorcentajePrecio.Rows(Linea_5 - 1)("Porcentaje")
        TxtMoneda22.TextoSQL(dPorcentaje)
        TextBox18.Focus()

        EstadoDetalle5 = 2
    End Sub

    Private Sub cmdCargarPorcentajePrecio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarPorcentajePrecio.Click
        DeshabilitarPaneles()
        Panel5.Visible = True
        AgregarNuevoPorcentaje()
    End Sub

    Private Sub LimpiarPorcentajePrecio()

        TextBox18.Text = ""
        Label48.Text = ""
        TxtMoneda22.Text = ""
        detPorcentajePrecio.Rows.Clear()
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.DataSource = Nothing
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
    End Sub
    Private Sub DeshabilitarPaneles()
        GroupBox1.Enabled = False
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim ds1 As New DataSet
            ds1 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            With Me.Label21
                .DataBindings.Add(New Binding("Text", ds1, "Table.DESMONEDA"))
            End With
            With Me.TextBox6
                .DataBindings.Add(New Binding("Text", ds1, "Table.NUMMONEDA"))
                .DataBindings.Add(New Binding("Tag", ds1, "Table.CODMONEDA"))
            End With

            codmoneda = TextBox6.Tag
            Call DecimalCotizacion()
            decimalmoneda()
            Call MonedaCotizacion()
        Catch

            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try
    End Sub

    Sub decimalmoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
        If decimales = 0 Then
            candecimales = 0
            TxtMoneda4.TxtMonedaDecimales = candecimales
            TxtMoneda5.TxtMonedaDecimales = candecimales
            TxtMoneda6.TxtMonedaDecimales = candecimales
            TxtMoneda19.TxtMonedaDecimales = candecimales
            TxtMoneda21.TxtMonedaDecimales = candecimales
        Else
            candecimales = CANDECIMALESIMPORTE

            TxtMoneda4.TxtMonedaDecimales = 5
            TxtMoneda5.TxtMonedaDecimales = 5
            TxtMoneda6.TxtMonedaDecimales = 5
            TxtMoneda19.TxtMonedaDecimales = 5
            TxtMoneda21.TxtMonedaDecimales = 5

        End If
    End Sub

    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda19.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda19.TxtMonedaDecimales = 0
        End If
    End Sub


End Class
End Namespace
