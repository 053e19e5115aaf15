Option Compare Text

Imports BD.Datos
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports MetroFramework
Imports System.Data
Imports FacturacionElectronica
Imports Emailer

Namespace stock
Partial Public Class ComprasRecepcion
    Inherits System.Windows.Forms.Form

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()

        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)

    End Sub
    Private Sub Nuevo()

        Limpiar()
        Me.TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        Me.TextBox8.Tag = Principal.SucCodigo
        Me.Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        If Me.TextBox5.Text = "" Then Me.TextBox5.Text = Now.ToShortDateString

        MakeDataStyleRecepcion()
        Me.dgRecepcion.TableStyles.Clear()
        Me.dgRecepcion.DataSource = Nothing
        MakeTablePorcentajePrecio()
        MakeDataStylePorcentajePrecio()
        Me.dgPorcentajePrecio.TableStyles.Clear()
        Me.dgPorcentajePrecio.DataSource = Nothing

        MonedaPredeterminada()

        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        monedaPrecio = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", "DL", Principal.EmpCodigo, True)
        monedaCosto = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", "DL", Principal.EmpCodigo, True)
        Me.TextBox2.Select()

    End Sub
    Private Sub Modificar()

        Dim dlgResp As New frmMensaje

        dlgResp.lblMensaje.Text = "Desea modificar el Comprobante"
        dlgResp.ShowDialog()
        If dlgResp.DialogResult = Windows.Forms.DialogResult.Yes Then

            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&GrabarMod."
            Me.TextBox8.Enabled = False
            Me.TextBox2.Enabled = False
            Me.TextBox3.Enabled = False
            Me.TextBox4.Enabled = False
            Me.TextBox5.Focus()
        End If
        dlgResp.Dispose()

    End Sub
    Private Sub Grabar()

        If TextBox8.Text = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox8.Focus()
            Exit Sub
        Else
            If TextBox2.Tag = 0 Then
                Mensaje("Ingrese un Proveedor")
                TextBox2.Focus()
                Exit Sub
            Else
                If TextBox3.Text = "" Then
                    Mensaje("Ingrese un Tipo de Comprobante")
                    TextBox3.Focus()
                    Exit Sub
                Else
                    If TextBox4.Text = "" Then
                        Mensaje("Ingrese un Número de Comprobante")
                        TextBox4.Focus()
                        Exit Sub
                    Else
                        If TextBox5.Text = "" Then
                            Mensaje("Ingrese una fecha")
                            TextBox5.Focus()
                            Exit Sub
                        Else
                            If detRecepcion.Rows.Count = 0 Then
                                Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
                                TextBox7.Focus()
                                Exit Sub
                            Else

                                actualizaPrecioVenta = False


                                Dim PreguntaActualizaPrecioVenta As New frmMensajeSiNo
                                PreguntaActualizaPrecioVenta.TextBox19.Focus()
                                PreguntaActualizaPrecioVenta.Text = "ADVERTENCIA "
                                PreguntaActualizaPrecioVenta.Label35.Text = "ACTUALIZACION DE PRECIOS DE VENTA"
                                PreguntaActualizaPrecioVenta.Label1.Text = "Desea modificar el Precio de Venta según este detalle? "

                                PreguntaActualizaPrecioVenta.ShowDialog()


                                If PreguntaActualizaPrecioVenta.TextBox19.Text.Trim.ToUpper = "SI" Then
                                    actualizaPrecioVenta = True
                                Else
                                    actualizaPrecioVenta = False
                                End If

                                PreguntaActualizaPrecioVenta.Dispose()


                                If Me.cmdGrabar.Text = "&Grabar" Then
                                    If Not sentComprasRecepcion.Insertar(Principal.UsuCodigo, Principal.EmpCodigo, TextBox8.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, detRecepcion, Principal.IpMaquina, detPorcentajePrecio, TextBox6.Tag, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, actualizaPrecioVenta, monedaPrecio, monedaCosto) Then
                                        Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                        Exit Sub
                                    End If
                                    Mensaje("Registro grabado correctamente")
                                Else

                                End If
                                TextBox8.Enabled = True
                                TextBox2.Enabled = True
                                TextBox3.Enabled = True
                                TextBox4.Enabled = True
                                HabilitarBotones()
                                Me.cmdNuevo.Focus()
                                CargarDatos = True
                                If Me.cmdGrabar.Text = "&GrabarMod." Then
                                    Me.cmdGrabar.Text = "&Grabar"
                                Else

                                    Limpiar()
                                    VerificarDatos()
                                    Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
                                    AsignarDataBinds(dsRecorrer)
                                    CargaDetalle()

                                End If

                                Call ImprimirRecepcion()
                            End If

                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub Cancelar()

        detRecepcion.Clear()
        Limpiar()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        Me.cmdNuevo.Focus()

    End Sub
    Private Sub Eliminar()

        Dim dlgResp As New frmMensaje

        dlgResp.lblMensaje.Text = "Desea eliminar el Comprobante"
        dlgResp.ShowDialog()
        If dlgResp.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentComprasRecepcion.Eliminar(Val(TextBox1.Text), Val(TextBox8.Tag), detRecepcion) Then
                Mensaje("Registro eliminado correctamente")
                Limpiar()
                CargarDatos = True
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        dlgResp.Dispose()
        Me.cmdNuevo.Focus()

    End Sub

#Region "KEY PRESS"

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = CShort(Keys.Enter) Then
                Me.TextBox2.Focus()
            End If
            If KeyAscii = 42 Then

                Dim ds As New DataSet

                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "")
                Me.TextBox8.DataBindings.Clear()

                ds.Dispose()
                ds.Clear()
                ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                Me.TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                Me.Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = CShort(Keys.Enter) Then
                Me.TextBox3.Focus()
            End If
            If KeyAscii = 42 Then

                Dim ds As New DataSet

                buscar_proveedor()
                Me.TextBox2.DataBindings.Clear()

                ds.Dispose()
                ds.Clear()
                ds = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, Principal.EmpCodigo)
                Me.TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = CShort(Keys.Enter) Then
                Me.TextBox4.Focus()
            End If
            If KeyAscii = 42 Then

                Dim ds As New DataSet

                buscar_comprobante()
                Me.TextBox3.DataBindings.Clear()

                ds.Dispose()
                ds.Clear()
                ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), Principal.EmpCodigo)
                Me.TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                Me.TextBox3.Text = Me.TextBox3.Text.Trim
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim CADENA As String
        CADENA = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)

        If InStr(CADENA, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = CShort(Keys.Enter) Then
                Me.TextBox5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim CADENA As String

        CADENA = "0123456789" & "/*" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(CADENA, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (Me.TextBox5.Text.Length = 2 Or Me.TextBox5.Text.Length = 5) Then
                Me.TextBox5.AppendText("/")
            End If

            If KeyAscii = CShort(Keys.Enter) Then
                Me.TextBox7.Focus()
            End If

            If KeyAscii = 42 Then
                Me.TextBox5.Text = Now.ToShortDateString
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = CShort(Keys.Enter) Then
                If Me.TextBox7.Text = "" Then
                    Me.TextBox9.Focus()
                Else
                    TextBox11.Focus()
                End If
            End If

            If KeyAscii = 42 Then

                Dim ds As New DataSet

                buscar_comprobante()
                Me.TextBox7.DataBindings.Clear()

                ds.Dispose()
                ds.Clear()
                ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), Principal.EmpCodigo)
                Me.TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                Me.TextBox7.Text = Me.TextBox7.Text.Trim
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim CADENA As String
        CADENA = "0123456789" & "*" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(CADENA, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = CShort(Keys.Enter) Then
                Me.TextBox9.Focus()
            End If
            If KeyAscii = 42 Then
                Dim ds As New DataSet

                buscar_tabla("COMPRAS", "NUMCOMPRA", "CODCOMPRA", "CONVERT(VARCHAR(10), FECHACOMPRA, 103)", "ESTADO IS NULL AND CODCOMPROBANTE = " & TextBox7.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " AND CODEMPRESA = ")
                Me.TextBox11.DataBindings.Clear()

                ds.Dispose()
                ds.Clear()
                ds = sentFuncion.DsRecorrerTabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", Campo_clave_tablas, Principal.EmpCodigo)
                Me.TextBox11.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = CShort(Keys.Enter) Then
                Me.TxtMoneda3.Focus()
            End If
            If KeyAscii = 42 Then

                Dim ds As New DataSet

                If TextBox11.Tag = 0 Then 'Sin compra ligada
                    buscar_producto(0)
                Else 'Con compra ligada
                    buscar_producto(1)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = CShort(Keys.Enter) Then
                Me.TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = CShort(Keys.Enter) Then
            Me.TxtMoneda4.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = CShort(Keys.Enter) Then
            AgregarRecepcion()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


#End Region

#Region "KEY DOWN"
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()

        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox12.Focus()
        End Select


    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda3.Focus()
            Case Keys.Down
                Me.TextBox8.Focus()
        End Select
    End Sub

#End Region

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))

        If TextBox3.Text <> "" Then

            Principal.nomImpresora = ""


            Try

                dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, TextBox8.Tag)
                Try


                    While dr.Read

                        Principal.nomImpresora = dr.Item("impresora")

                        TextBox4.Text = dr.Item("ultimo") + 1

                    End While

                Catch
                Finally

                    dr.Close()

                End Try
            Catch

            End Try
        End If

    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled = True Then
            Dim CodigoBD As Long

            If TextBox4.Text <> "" Then
                CodigoBD = sentFuncion.Validar_Tabla("CODRECEPCION", "COMPRASRECEPCION", "NUMRECEPCION", TextBox4.Text, Principal.EmpCodigo & "AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & "", True)
                If CodigoBD > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If

            End If
        End If

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Exit Sub
            End If
            'Compruebo si es una fecha correcta
            If IsDate(TextBox5.Text) = True Then

                TextBox5.Text = CType(TextBox5.Text, Date)

            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If


    End Sub


    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim lblAux As New Label

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, lblAux, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))

    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox11.Text <> "" Then

                TextBox11.Tag = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox11.Text, Principal.EmpCodigo & " AND ESTADO IS NULL AND CODCOMPROBANTE = " & TextBox7.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & "", True)
                If TextBox11.Tag = 0 Then
                    Mensaje("Número de Comprobante no Existe.!!!")
                    TextBox11.Text = ""
                    TextBox11.Focus()
                Else
                    If detRecepcion.Rows.Count = 0 Then
                        Dim numCodMoneda As Long = sentFuncion.Validar_Tabla("CODMONEDA", "COMPRAS", "CODCOMPRA", TextBox11.Tag, Principal.EmpCodigo, True)
                        TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", numCodMoneda, Principal.EmpCodigo, True)
                        TextBox6_Validated(Me, Nothing)
                    Else
                        Dim auxiliarCodMoneda As Long = sentFuncion.Validar_Tabla("CODMONEDA", "COMPRAS", "CODCOMPRA", TextBox11.Tag, Principal.EmpCodigo, True)
                        If auxiliarCodMoneda <> TextBox6.Tag Then
                            Mensaje("No se pueden ingresar facturas con distintas monedas, favor separe las recepciones .!!!")
                            TextBox11.Text = ""
                            TextBox11.Focus()

                        End If
                    End If
                End If
            Else
                TextBox11.Tag = 0
            End If
        End If

    End Sub


End Class
End Namespace
