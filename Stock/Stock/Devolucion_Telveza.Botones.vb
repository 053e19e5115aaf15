Imports System.Data.SqlClient
Namespace stock
Partial Public Class Devolucion_Telveza
    Inherits System.Windows.Forms.Form
    'clases select incorporada por otros desarrolladores
    'clases select incorporada para esta pro

    Public Sub CargarDetalle()

        'CASO DE MODIFICACION N

        myDataSet = New DataSet
        MakeTable()
        limpiarDetalle()

        dr = sentDevolucion.drDetalle(TextBox1.Text) 'AVISA LOS PRODUCTOS DEL COMPROBANTE
        Try
            While dr.Read 'AVISA LOS PRODUCTOS DEL COMPROBANTE

                TextBox9.Text = dr("codigobarra")
                TextBox10.Text = dr("desproducto")

                TxtMoneda3.Text = dr("cantidaddevuelta")
                TxtMoneda4.Text = dr("preciobruto")
                TextBox10.Tag = dr("codmoneda")

                TxtMoneda18.Text = dr("COSTOULTIMO") 'Columna Costo
                TxtMoneda19.Text = dr("iva") 'Columna iva
                TxtMoneda20.Text = 0
                TxtMoneda21.Text = dr("desc")
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0 ' exenta
                    TxtMonedaTemp.TextoSQL(dr("preciobruto") * dr("cantidaddevuelta"))
                    TxtMoneda6.Text = TxtMonedaTemp.Text
                Else
                    TxtMonedaTemp.TextoSQL(dr("preciobruto") * dr("cantidaddevuelta"))
                    TxtMoneda5.Text = TxtMonedaTemp.Text
                    TxtMoneda6.Text = 0 ' iva
                End If

                CotizacionMonedaProducto()
                MakeDataSet()

                limpiarDetalle()
            End While
        Finally
            dr.Close()

            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("detDevolucion")
        End Try

        sentDevolucion.drDetalle(TextBox1.Text).Close()

    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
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

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        buscar()
        TextBox9.Focus()
    End Sub
    Sub buscar()
        Buscar_Tabla("PRODUCTOS P LEFT JOIN COLOR C ON P.NUMCOLOR = C.NUMCOLOR LEFT JOIN TALLE T ON P.NUMTALLE = T.NUMTALLE", "RTRIM(P.DESPRODUCTO)+' |COLOR = '+RTRIM(C.DESCOLOR)+' |TALLE = '+RTRIM(T.DESTALLE)", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox9.Tag = Campo_clave_tablas
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub
    Sub buscar_producto()
        Dim fdatos As New BuscarProducto
        Dim funcionjm As New Funcion.Funcion

        Campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO)+' / '+RTRIM(C.DESCOLOR)+' / '+RTRIM(T.DESTALLE)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"
        fdatos.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND P.PRODUCTOACTIVO = 1 AND P.NUMTALLE = T.NUMTALLE " & _
                                 "AND P.CODEMPRESA = C.CODEMPRESA AND P.CODEMPRESA = T.CODEMPRESA AND P.CODEMPRESA = "

        fdatos.Text = "PRODUCTOS"
        fdatos.ShowDialog()

        If fdatos.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = fdatos.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        fdatos.Dispose()

    End Sub
    Private Sub Copiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copiar2.Click

    End Sub

    Private Sub EliminarDetalle()
        Dim Lin As Integer

        If Linea = 0 Then
            Return
        End If
        Dim fmensaje As New frmMensaje
        fmensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        fmensaje.ShowDialog()
        If fmensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim myDatasetDet As New DataSet
            Lin = Linea - 1
            detDevolucion.Rows(Lin).Delete()
            Dim row As Integer
            For row = 0 To detDevolucion.Rows.Count - 1
                detDevolucion.Rows(row)("Lin") = row + 1
            Next
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("detDevolucion")
            limpiarDetalle()
            EstadoDetalle = 0
            MakeTotales()
        End If
        fmensaje.Dispose()
    End Sub

#Region "Botones"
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
    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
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

#End Region

#Region " Linea Seleccionada "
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

#End Region

    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()

    End Sub
    Sub buscar_tabla2(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim sentencia_where As String = campo_para_busqueda
        Dim datos As New Buscar
        Dim funcionjm As New Funcion.Funcion
        datos.Text = nombre_tabla
        datos.Cargar_Datos(funcionjm.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, sentencia_where, nombre_tabla, EmpCodigo, 1))
        datos.ShowDialog()

        If datos.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = datos.ResultadoBusqueda

            TextBox1.Text = res.CodBuscar
            Campo_clave_tablas = res.CodBuscar
        End If
        datos.Dispose()

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            TextBox3.Focus()
        End If

        If tecla = 42 Then ' Tecla Asterisco
            Dim ds As New DataSet
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox2.Text = TextBox2.Text.Trim
            e.Handled = True

        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            TextBox4.Focus()
        End If

        If tecla = 42 Then ' Tecla Asterisco
            Dim dsTipoComprobante As New DataSet
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox3.DataBindings.Clear()
            dsTipoComprobante.Dispose()
            dsTipoComprobante.Clear()
            dsTipoComprobante = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", dsTipoComprobante, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            TextBox5.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            TextBox8.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter

        If tecla = 42 Then ' Tecla Asterisco
            Dim dsTipoMoneda As New DataSet
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox6.DataBindings.Clear()
            dsTipoMoneda.Dispose()
            dsTipoMoneda.Clear()
            dsTipoMoneda = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", dsTipoMoneda, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If

        If tecla = 13 Then
            TxtMoneda1.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            TxtMoneda2.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 42 Then ' Tecla Asterisco
            If cmdGrabar.Enabled Then
                buscar()
                e.Handled = True
            End If
            e.Handled = True
        End If
        If tecla = 13 Then
            TxtMoneda3.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            TxtMoneda3.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            TxtMoneda4.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then

            TxtMoneda6.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)  'codigo internacional para enter
        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox2.Text = Me.TextBox2.Text.ToUpper
                Label19.Text = ""

                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo, "")

                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox2.Focus()
                Else
                    Label19.Text = sentFuncion.Descripcion_Tabla2("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo, "")
                End If
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If (cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar") Then

            TextBox3.Text = Me.TextBox3.Text.ToUpper
            Label20.Text = ""
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, EmpCodigo, "")

            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
            Else
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                nomImpresora = ""
                TextBox4.Text = ""
                Try
                    dr = sentdetpc.Ultimo_CNN2(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) 'codigocomprobante, ipmaquina, codempresa, codsucursal
                    Try
                        While dr.Read
                            numero = dr("ultimo") + 1
                            nomImpresora = dr("impresora")
                            serie = dr("SERIE")
                            nrotimbrado = dr("TIMBRADO")
                            valideztimbrado = dr("INICIOVALIDEZTIMBRADO")
                            TextBox4.Text = numero
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try

                Dim est As String = sentFuncion.Descripcion_Tabla("NUMESTABLECIMIENTO", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
                TextBox4.Text = est & PuntoExpedicion & TextBox4.Text.PadLeft(7, "0")
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim proveedor As Long = CLng(TextBox2.Tag)
                    Dim resp As Long = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "TIMBRADO = " & nrotimbrado & " AND SERIE = '" & Replace(serie, "'", "''") & "' AND INICIOVALIDEZTIMBRADO = " & valideztimbrado & " AND NUMDEVOLUCION", TextBox4.Text, EmpCodigo, "")
                    If resp > 0 Then
                        Mensaje("Comprobante de Devolución ya Existe")
                        TextBox4.Focus()
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim valor As String
        Dim mon As Long
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox6.Text = Me.TextBox6.Text.ToUpper
                Label21.Text = ""

                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo, "")

                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else
                    valor = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    Label21.Text = valor
                    decimalmoneda()
                    MonedaCotizacion()
                End If
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        'DATOS PREDETERMINADO
        Try
            Dim dsmoneda As New DataSet
            dsmoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo)
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsmoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsmoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.CODMONEDA"))

            codmoneda = TextBox6.Tag
            MonedaCotizacion()

        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

End Class
End Namespace
