Imports MetroFramework

Namespace Stock
Partial Public Class Donacion
    Inherits System.Windows.Forms.Form

    Dim sentApoyoSocial As SentApoyoSocial.ApoyoSocial
    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    Dim dtDescripcion As DataTable
    Dim detAjustes As DataTable
    Dim dtMoneda As DataTable
    Dim Candecimales As Integer
    Dim sentFuncion As Funcion.Funcion

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentApoyoSocial.DsRecorrerDescripcionDon(parametro_busqueda, EmpCodigo)                         '--- LLAMO A LA FUNCION QUE ME TRAE LOS DATOS DE LA VARIABLE GLOBAL
        ''''''''''PARTE DE ARRIBA''''''''''''''''''''''
        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDONACION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAEMISION"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVCTO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDONACION"))
        TxtMoneda19.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDONACION"))

        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)

        DecimalMoneda()
        Label12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODUSUARIO"))
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        '---------------------------------------------------------------------------------------------------------------------------------
        'Parte de abajo de la pantalla (detalle)
        CargarDetalle()
        '---------------------------------------------------------------------------------------------------------------------------------
    End Sub

    Private Sub ImprimirComprobante()
        If TextBox1.Text.Length > 0 Then
            If MsgBox("¿Desea imprimir este comprobante?", 36, "Ajuste") = vbYes Then
                While nomImpresora = ""
                    Mensaje("No ha seleccionado una impresora", WinPopup1)
                    If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", vbOKCancel + vbCritical, "Impresión de Comprobante") = vbOK Then
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                                 , IpMaquina, EmpCodigo)
                        Dim dtImpresora = New Drawing.Printing.PrintDocument
                        dtImpresora.PrinterSettings.PrinterName = nomImpresora
                        If Not dtImpresora.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        dtImpresora.Dispose()
                    Else
                        Exit While
                    End If
                End While
                If nomImpresora = "" Then
                    Mensaje("Comprobante no impreso", WinPopup1)
                    Exit Sub
                Else
                    Mensaje("Imprimiendo comprobante", WinPopup1)
                End If
                reporte = New Reportes.impApoyo                                                                 ''''' CREAMOS EL OBJETO PRINCIPAL QUE CORRE EL INFORME
                reporte.SetDataSource(informe.ImpApoyo(Val(TextBox1.Text), Candecimales))                                                                 ''''' INFORME DE AJUSTES
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")                                '''BUSCAMOS LA MONEDA QUE TIENE PRIORIDAD 1
            TextBox6.Tag = dtMoneda.Rows(0).Item("CODMONEDA")                                                           '''COD MONEDA PREDETERMINADO
            TextBox6.Text = dtMoneda.Rows(0).Item("NUMMONEDA")                                                          '''NRO MONEDA PREDETERMINADO
            Label10.Text = dtMoneda.Rows(0).Item("DESMONEDA")                                                           '''DESCRIPCION  DE MONEDA PREDETERMINADO
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally

        End Try
    End Sub

    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ''''----cambio 15072014 decimales de la moneda sea 0
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda19.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub

    Private Sub MonedaCotizacion()
        Try
        Catch
        Finally
        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()
        ''''''''funcion cotizacion de moneda producto
    End Sub

    Public Sub DecimalCotizacionProducto()
        ''''''''funcion decimales moneda producto
    End Sub


    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub


    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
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


    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub


    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub


    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (InStr(StringCadena, Chr(KeyAscii)) = 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then                                                                                                                   ''''' 13 SIGNIFICA ENTER EN ASCII
                ''''''ME DIRIJO A CAMPO CODIGO BARRA DETALLE
                TextBox2.Focus()
            End If
            If KeyAscii = 42 And Not TextBox7.ReadOnly Then
                Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE" _
                , "Buscar Clientes", "", "", "", "NUMCEDULA", "Cédula" _
                , "RUC", "RUC", "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento", "", "")
                If campo_clave_tablas = 0 Then
                    TextBox7.Tag = 0
                    Me.TextBox7.Text = ""
                    Me.Label29.Text = ""
                Else
                    TextBox7.Tag = campo_clave_tablas
                    Me.TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                    Me.Label29.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 And Not txtNumSucursal.ReadOnly Then                                                                                      ''''42 SIGNIFICA *
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            If campo_clave_tablas <> "0" Then
                txtNumSucursal.Tag = campo_clave_tablas
                txtNumSucursal.Text = campo_numero_tablas
                TextBox10.Text = campo_descripcion_tablas
            End If

            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then                                                                                      ''''42 SIGNIFICA *
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "" _
                    , "", "", "", "")
            If campo_clave_tablas <> "0" Then
                TextBox3.Tag = campo_clave_tablas
                TextBox3.Text = campo_numero_tablas
                Label20.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (InStr(StringCadena, Chr(KeyAscii)) = 0) Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Textbox4.Focus()
        End If
        If KeyAscii = 42 Then                                                                                      ''''42 SIGNIFICA *
            Buscar_Tabla("PROVEEDOR", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODPROVEEDOR", "NUMPROVEEDOR", "Donantes", " ESAPOYO = 1 AND CODEMPRESA = " _
                                      , "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox9.Tag = campo_clave_tablas
                TextBox9.Text = campo_numero_tablas
                Label19.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                Textbox4.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda19.Focus()
        End Select
    End Sub

    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown

    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda19.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Textbox4.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox9.Text, EmpCodigo)
            Label19.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "PROVEEDOR", "NUMPROVEEDOR", TextBox9.Text, EmpCodigo)
            If Val(TextBox9.Tag) <> 0 Then
                ''' TENGO QUE HACER LA VALIDACION SI EXISTE EL CODIGO EN EL DETALLE
                For I As Integer = 1 To detAjustes.Rows.Count
                    If EstadoDetalle = 2 And I <> Linea Then
                        If detAjustes.Rows(I - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1) ''''''
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detAjustes.Rows(I - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1) ''''''
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next

                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPROVEEDOR", TextBox9.Tag, EmpCodigo) = 0 Then
                    MsgBox("Donador no tiene Asignado un Producto para Aplicar en la Factura ...!")
                    TextBox9.Focus()
                    Exit Sub
                End If

                Dim dblIdetifContratoCI As Long = sentFuncion.Maximo("CAST(NUMDONACION AS INTEGER)", "DONACION WHERE CODEMPRESA = " & EmpCodigo)
                Textbox4.Text = dblIdetifContratoCI + 1

            Else
                'Lipiar Detalle
                limpiarDetalle()
                cmdGrabar.Focus()

            End If
        End If
    End Sub


    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txtNumSucursal, lblDescripSucursal, "CODSUCURSAL", "SUCURSAL" _
                                       , "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        ''''''''''''''''MODIFICAMOS EL ALMACEN 12072014
        ''SACAMOS EL CODIGO DEL ALMACEN
        If cmdGrabar.Text = "&Grabar" Then
            If txtNumSucursal.Text <> "" Then
                Fecha3.Text = Now.ToShortDateString
                txtNumSucursal.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
                TextBox10.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
            Else
                cmdGrabar.Focus()
            End If
        Else
            If txtNumSucursal.Text = "" Then
                cmdGrabar.Focus()
            Else
                txtNumSucursal.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
                TextBox10.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
            End If
        End If
        ''''''''''''''''MODIFICAMOS EL ALMACEN


    End Sub

End Class
End Namespace
