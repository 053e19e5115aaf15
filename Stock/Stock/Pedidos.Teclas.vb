Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    ' modalidad Condición de Pago  


    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 42 Then
                Mensaje(Fecha1.Mensaje)
            End If
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR",
                "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas = 0 Then
                    TextBox7.Tag = 0
                    TextBox7.Text = ""
                    Label29.Text = ""
                Else
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label29.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 0 Then e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox9.Focus()
            If KeyAscii = 42 Then
                If TextBox2.ReadOnly = False Then
                    Buscar_Tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE",
                                  "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas = 0 Then
                        TextBox2.Tag = 0
                        TextBox2.Text = ""
                        Label19.Text = ""
                    Else
                        TextBox2.Tag = Campo_clave_tablas
                        TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                        Label19.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    End If
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then TextBox9.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION",
                              "Buscar Condicion", "", "", "", "ISNULL(PORCENTAJE, 0)", "Porcentaje", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox24.Tag = 0
                    TextBox24.Text = ""
                    Label43.Text = ""
                Else
                    TextBox24.Tag = Campo_clave_tablas
                    TextBox24.Text = Campo_numero_tablas
                    Label43.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 0 Then e.Handled = True
        End If
    End Sub


    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then TextBox6.Focus()
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 42 Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA",
                              "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox6.Tag = 0
                    TextBox6.Text = ""
                    Label21.Text = ""
                Else
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    Label21.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 13 Then TextBox9.Focus()
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA",
                              "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL",
                          "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox9.Tag = 0
                    TextBox9.Text = ""
                    TextBox10.Text = ""
                Else
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 13 Then
                If cmdGrabar.Enabled Then
                    If TextBox9.Text = "" Then

                        If MsgBox("¿Desea grabar el Pedido como Contado?", vbQuestion + vbYesNo, "Pedidos") = vbYes Then
                            RadioButton1.Checked = True
                        Else
                            RadioButton2.Checked = True
                        End If
                        cmdGrabar.Focus()
                        Exit Sub
                    Else
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If

                Else
                    cmdGrabar.Focus()
                End If
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda29.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda30.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            If TxtMoneda4.ReadOnly = False Then
                TxtMoneda4.Focus()
            Else
                txtFocus.Focus()
            End If
            Exit Sub
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
            Exit Sub
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If TextBox3.Tag <> 0 Then
                ' controlar y devolver impresora
                nomImpresora = ""
                Try

                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' control del último número (debe haber sido actualizado el ultimo en el pc o server)

                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then

                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        TextBox4.Text = Val(TextBox4.Text) + 1

                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Mensaje("Rango fuera de los limites establecidos")
                            TextBox4.Text = ""
                            Exit Sub
                        Else
                            TextBox4_Validated(Nothing, Nothing)
                        End If

                        'CONTROLAR IMPRESORA EXISTA
                        If TextBox4.Text = "" Then Exit Sub

                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida")
                            Exit Sub
                        End If

                        Dim ImpresoraValida As New Printing.PrintDocument
                        ' Establecemos la impresora
                        ImpresoraValida.PrinterSettings.PrinterName = nomImpresora
                        ' Comprobamos que la impresora esté disponible
                        If ImpresoraValida.PrinterSettings.IsValid = False Then
                            Mensaje("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If

                        ImpresoraValida.Dispose()

                    Else
                        Mensaje("Rango no definido")
                        TextBox4.Text = ""
                        Exit Sub
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                    Exit Sub
                Finally

                End Try

            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox4.Text = "" Then Exit Sub
        If funcion.Validar_Tabla("CODPEDIDO", "PEDIDO", "CODCOMPROBANTE = " & TextBox3.Tag & " " & "AND NUMPEDIDO", TextBox4.Text, EmpCodigo) > 0 Then
            Mensaje("Número de Pedido ya existe")
            TextBox3.Tag = 0

            TextBox3.Text = ""
            Label20.Text = ""
            TextBox4.Text = ""
            TextBox3.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub


    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox7.Text = "" Then Exit Sub
        comision = funcion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)

        ' buscar si el vendedor tiene una lista de precio asignada
        TextBox21.Tag = funcion.Validar_Tabla_Sin_Empresa("CODLISTA", "VENDEDORLISTAPRECIO", "CODVENDEDOR", TextBox7.Tag)
        If TextBox21.Tag > 0 Then
            TextBox21.Text = funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", TextBox21.Tag, EmpCodigo)
            TextBox21_Validated(Nothing, Nothing)
        End If

    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "LTRIM(RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO))", "NUMCLIENTE", EmpCodigo))

        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox2.Text = "" Then Exit Sub

        ' control estado de cliente
        Dim r As String = funcion.ExecuteScalar("select RTRIM(ta1.DESTIPOATRIBUTO1) from clientes c join TIPOATRIBUTO1 ta1 on ta1.CODTIPOATRIBUTO1 = c.CODTIPOATRIBUTO1 where c.NUMCLIENTE = '" & Replace(TextBox2.Text, "'", "''") & "' ")
        If r = "INACTIVO" Then
            Mensaje("Cliente inactivo, no puede realizar ventas ni pedidos..")
            TextBox2.Focus()
            Exit Sub
        End If


        TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        ' verificar cliente exento
        ClienteExento = funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
        ' velidar si el cliente tiene una condicion de pago asociada
        TextBox24.Tag = funcion.Validar_Tabla("CODCONDICIONPAGO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        If TextBox24.Tag > 0 Then
            If TextBox24.Tag = 0 Or TextBox24.Tag = 1 Then
                RadioButton1.Checked = True
                modalidad = 0
            Else
                RadioButton2.Checked = True
                modalidad = 1
            End If
        Else
            Mensaje("Este Cliente no tiene definida una Condición de Pago... Verifique")
            TextBox2.Focus()
        End If

    End Sub
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox24, Label43, "CODCONDICION", "CONDICIONPAGO", "DESCONDICION", "NUMCONDICION", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        End If
    End Sub

End Class
End Namespace
