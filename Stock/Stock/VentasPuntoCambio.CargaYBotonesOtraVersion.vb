Imports Funcion.Funciones
Imports CrystalDecisions.Shared
Imports MetroFramework

Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dsMoverVentasPunto.Dispose()
        dsMoverVentasPunto.Clear()

        dsMoverVentasPunto = sentVentasPunto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        Label65.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        TextBox37.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NROTIMBRADO"))

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCOMPROBANTE"))
        TextBox19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Label64.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.MODALIDADPAGO"))

        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.PORCENTAJEDESCUENTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DIRENVIO"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        CargarDetalle()

        cuentacuota = 0

        CargaFacturaCobrar()

        If (cuentacuota > 0) Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()

        GroupBox4.Enabled = False
    End Sub
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        dr = sentVentasPunto.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While dr.Read()
                TxtMoneda16.Text = dr.Item("cuota")
                TxtMoneda13.Text = dr.Item("importe")
                TextBox25.Text = dr.Item("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentVentasPunto.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read()
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))
                Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                Dim Precio As Decimal = CDec(TxtMoneda4.Text)
                If dr.Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(CStr(CDec(Precio * Cantidad)))
                Else
                    TxtMoneda5.TextoSQL(CStr(CDec(Precio * Cantidad)))
                    TxtMoneda6.Text = 0
                End If
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TextBox10.Tag = dr.Item("CODMONEDA")
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr.Item("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                TxtMoneda32.TextoSQL(dr.Item("DESC"))
                TxtMoneda21.TextoSQL(dr.Item("DESC"))

                TxtMoneda33.TextoSQL(dr.Item("COSTOPROMEDIO"))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                If detVentasPunto.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentasPunto")
                    Dim K As Integer = detVentasPunto.Rows.Count - 1
                    Dim dgCell2 As New DataGridCell(K, 0)
                    dgDetalle.CurrentCell = dgCell2
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        If TextBox34.Text = "" And TextBox35.Text = "" And TextBox21.Text = "" Then
            Mensaje("Ingrese los datos de la factura a Modificar!!!")
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If
        If TextBox34.Text = "" And TextBox35.Text = "" And TextBox21.Text <> "" Then
            If sentFuncion.Validar_Tabla("codventa", "VENTAS", "NUMVENTA", TextBox21.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND CODSUCURSAL = " & TextBox17.Tag & "AND NROTIMBRADO =" & CLng(Val(TextBox37.Text.Trim)) & "") > 0 Then
                Mensaje("Número de Comprobante ya Existe.!!!")
                TextBox21.Text = ""
                TextBox21.Focus()
                Exit Sub
            End If
        End If
        If TextBox34.Text <> "" And TextBox21.Text = "" And TextBox35.Text = "" Then
            If sentFuncion.Validar_Tabla("codventa", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND CODSUCURSAL = " & TextBox17.Tag & "AND NROTIMBRADO =" & CLng(Val(TextBox34.Text.Trim)) & "") > 0 Then
                Mensaje("Número de Comprobante ya Existe.!!!")
                TextBox21.Text = ""
                TextBox34.Text = ""
                TextBox21.Focus()
                Exit Sub
            End If
        End If
        If TextBox34.Text <> "" And TextBox21.Text <> "" And TextBox35.Text = "" Then
            If sentFuncion.Validar_Tabla("codventa", "VENTAS", "NUMVENTA", TextBox21.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND CODSUCURSAL = " & TextBox17.Tag & "AND NROTIMBRADO =" & CLng(Val(TextBox34.Text.Trim)) & "") > 0 Then
                Mensaje("Número de Comprobante ya Existe.!!!")
                TextBox34.Text = ""
                TextBox21.Text = ""
                TextBox21.Focus()
                Exit Sub
            End If
        End If
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click

    End Sub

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

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub

    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim f As New frmMensaje
            f.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            f.ShowDialog()

            If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim dset As New DataSet
                Dim vector As Integer
                vector = Linea - 1
                Linea = 0
                Try
                    detVentasPunto.Rows(vector).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For vector = 0 To detVentasPunto.Rows.Count - 1
                    detVentasPunto.Rows(vector)("Lin") = vector + 1
                Next
                EstadoDetalle = 0
                MakeTotales()

                If detVentasPunto.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                End If
                If detVentasPunto.Rows.Count <> 0 Then
                    cmdAceptaFormaCobro.Enabled = True
                Else
                    cmdAceptaFormaCobro.Enabled = False
                End If

                CalcularVuelto()

            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            f.Dispose()
        End If

        If detVentasPunto.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentasPunto")
            Dim K As Integer = detVentasPunto.Rows.Count - 1
            Dim dgCell2 As New DataGridCell(K, 0)
            dgDetalle.CurrentCell = dgCell2
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        TextBox9.Focus()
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

    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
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

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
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
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox2.Text = "" Then
                    Mensaje("Ingrese datos del Nuevo Cliente")
                    Dim AuxCliente As New ClienteMostrador
                    AuxCliente.TextBox2.Focus()
                    AuxCliente.ShowDialog()
                    If AuxCliente.DialogResult = Windows.Forms.DialogResult.OK Then
                        TextBox2.Text = AuxCliente.TextBox2.Text
                        TextBox2_Validated(Me, e)
                    Else
                        TextBox2.Focus()
                    End If
                    AuxCliente.Dispose()
                Else
                    TextBox7.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                buscar_tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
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
            cmdAceptar.Focus()
        End If
        If KeyAscii = 42 Then
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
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
            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.Tag = Campo_clave_tablas
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TextBox2.Focus()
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
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

End Class

End Namespace
