Option Compare Text

Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Data

Namespace stock
Partial Public Class OrdenTransferencia
    Inherits System.Windows.Forms.Form


    Private Sub EliminarDetalle()
        Dim j As Integer
        Dim dsFact As New DataSet

        If Me.Linea <> 0 Then
            Dim Pregunta As New frmMensaje
            Pregunta.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            Pregunta.ShowDialog()

            If Pregunta.DialogResult = Windows.Forms.DialogResult.Yes Then

                j = Me.Linea - 1
                Me.Linea = 0
                Try
                    detOrdenCompra.Rows(j).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                For j = 0 To detOrdenCompra.Rows.Count - 1
                    detOrdenCompra.Rows(j).Item("Lin") = j + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                If detOrdenCompra.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                End If
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            limpiarDetalle()
            Pregunta.Dispose()
        End If



        If detOrdenCompra.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detOrdenCompra")
            Dim ultimaLinea As Integer = detOrdenCompra.Rows.Count - 1
            Dim celda As New DataGridCell(ultimaLinea, 0)

            dgDetalle.CurrentCell = celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If

    End Sub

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

    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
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

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If

            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)", "V.CODVENTA", "(RTRIM(V.NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Buscar Ventas", "V.ESTADO <> 5  AND v.codventa not in (select prs.codventas from presupuestoventas prs where prs.codventas is not null) AND V.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "", "", "", "")
                If CDbl(MdBuscador.Campo_clave_tablas) = 0.0# Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text() = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
                    Dim codCliente As Long = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", CStr(codCliente), Principal.EmpCodigo, True)
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(MdBuscador.Campo_clave_tablas) = 0.0# Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text() = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox6.Tag = MdBuscador.Campo_clave_tablas
            TextBox6.Text() = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)

            e.Handled = True
        End If

        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 42 Then

            If cmdGrabar.Enabled Then
                BuscarProductos()

            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub BuscarProductos()
        Dim BuscarDatos As String
        Dim NewDatos As String


        NewDatos = TxtMoneda1.Text
        NewDatos = NewDatos.Replace(".", "")
        NewDatos = NewDatos.Replace(",", ".")
        NewDatos = NumeroSQL(NewDatos)
        If Decimal.Parse(NewDatos, System.Globalization.CultureInfo.InvariantCulture) = 0D Then
            NewDatos = "1"
        End If


        If Principal.CALCIVA = 0 Then
            BuscarDatos = TxtMoneda19.Text
        Else
            BuscarDatos = If(TxtMoneda22.Text.Trim = "", "0", CStr(CDec(TxtMoneda22.Text)))
        End If

        BuscarDatos = BuscarDatos.Replace(".", "")
        BuscarDatos = BuscarDatos.Replace(",", ".")
        BuscarDatos = NumeroSQL(BuscarDatos)


        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '1' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & ")),'0')",
           "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " &
        "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & NewDatos & ") + " &
        "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & NewDatos & " * " & BuscarDatos & " /100)," & canDecimales & "),18," & canDecimales & ")) " &
        "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & BuscarDatos & "/100),18," & canDecimales & ")) " &
        "END ", "Precio " + StrConv(Label21.Text.Trim, VbStrConv.ProperCase) & "", "", "", "", "", "", "")

        If Not (CDbl(MdBuscador.Campo_clave_tablas) = 0.0#) Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If

    End Sub

    Private Function NumeroSQL(ByVal valor As String) As String
        Dim numero As Decimal
        If Not Decimal.TryParse(valor, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            numero = 0D
        End If
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub IvaPredeterminado()
        Dim ds As New DataSet
        Dim dsIva As New DataSet

        Try
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()


            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA")) 'Codigo
            dsIva = sentIva.DsRecorrerDescripcion2(CLng(Val(TextBox12.Text)), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsIva, "Table.PORCENTAJEIVA")) 'Porcentaje
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsIva, "Table.COHEFICIENTE")) 'coheficiente

            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)


        Catch sqlexc As SqlException
            MsgBox(sqlexc.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub


    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TxtMoneda3.Focus()
            Case Keys.Enter

        End Select
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda3.Focus()
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Enter

        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Enter

        End Select
    End Sub


    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
            Case Keys.Enter

        End Select
    End Sub


    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label19, "CODVENTA", "VENTAS", "NUMVENTA", "NUMVENTA", CStr(Principal.EmpCodigo)))
        If TextBox2.Text <> "" And cmdGrabar.Enabled = True Then
            Dim codcliente As Long = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", CStr(TextBox2.Tag), Principal.EmpCodigo, True)
            Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", CStr(codcliente), Principal.EmpCodigo, True)

            Dim est As String = sentFuncion.Descripcion_Tabla("NUMORDEN", "ORDENTRANSFERENCIA", "CODVENTA", CStr(TextBox2.Tag), Principal.EmpCodigo, True)
            If est = "0" Then
                DetalleVentas()
                TextBox3.Focus()
            Else
                Mensaje("La venta ya figura en la orden Nº " & est & " ")
                TextBox2.Focus()
            End If
        Else

        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(Principal.EmpCodigo)))
        If TextBox3.Text = "" Then
            TextBox3.Tag = 0
        End If

        If Not (TextBox3.Tag = 0) Then
            Label20.Text() = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)



            Principal.nomImpresora = ""
            TextBox4.Text = ""
            Try
                dr = sentdetpc.Ultimo(CLng(TextBox3.Tag), Principal.IpMaquina, Principal.EmpCodigo, CLng(TextBox17.Tag))
                Try
                    While dr.Read
                        numero = dr("ultimo") + 1
                        Principal.nomImpresora = dr("impresora")
                        TextBox4.Text = numero
                    End While
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
                Mensaje(ex.Message)
                TextBox3.Focus()
                Exit Sub
            End Try
            If TextBox4.Text = "" Then
                Mensaje("Este comprobante no tiene un rango de numero asignado")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()

            End If
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                Dim CodComp As Long
                Dim puntero As Long = CLng(TextBox3.Tag)
                CodComp = sentFuncion.Validar_Tabla("CODORDENCOMPRA", "ORDENCOMPRA", "NUMORDENCOMPRA", TextBox4.Text, CStr(Principal.EmpCodigo) & " AND CODCOMPROBANTE = " & CStr(puntero) & " ", True)
                If CodComp > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox6, Me.Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(Principal.EmpCodigo)))

        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub


    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA")) 'componente
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA")) 'id
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA")) 'codigo
            codmoneda = CLng(TextBox6.Tag)

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch

            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try

    End Sub


End Class
End Namespace
