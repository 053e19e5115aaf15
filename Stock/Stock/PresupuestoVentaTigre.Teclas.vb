Option Compare Text
Imports System.Data.SqlClient
Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits System.Windows.Forms.Form

    Private ReadOnly sentdetpc As SentDetallePc.DetPc

    Private Sub TextBox10_GotFocus(sender As Object, e As EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(sender As Object, e As EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(sender As Object, e As EventArgs) Handles Nuevo2.Click
        If cmdGrabar.Text = "&GrabarMod." And Linea <> 0 Then
            Mensaje("No puede agregar nuevo detalle sin antes actualizar la linea a modificar !!")
            Exit Sub
        End If
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii = CShort(Asc(e.KeyChar))
        Dim caracteres = "0123456789-*+" + Chr(8) + Chr(13)
        If InStr(caracteres, Chr(KeyAscii), vbTextCompare) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 42 Then
                If TextBox2.ReadOnly = False Then
                    Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "", "", "")
                    If Campo_clave_tablas = "0" Then
                        TextBox2.Tag = 0
                        TextBox2.Text = ""
                        Label19.Text = ""
                    Else
                        TextBox2.Tag = Campo_clave_tablas
                        TextBox2.Text = Campo_numero_tablas
                        Label19.Text = Campo_descripcion_tablas
                    End If
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 43 Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
            If TextBox2.Tag <> 0 Then
                CargarCliente(1)
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress

    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii = CShort(Asc(e.KeyChar))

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

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
            Case Else
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Else
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
            Case Else
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox2_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox2.Validated
        Dim i As Integer
        Dim j As Integer
        Dim Caracter As String = "-"

        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or (cmdGrabar.Text = "&GrabarMod." And TextBox2.ReadOnly = False) Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""

                If TextBox2.Text <> "" Then
                    If TextBox2.Text = "9999" Then
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Mensaje("No puede presupuestar a este cliente")
                        Exit Sub
                    End If
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                    If TextBox2.Tag = 0 Then
                        CargarCliente(0)
                        If IsNumeric(TextBox2.Text) Then
                            CargarCliente(1)
                        Else
                            Mensaje("Ingrese Valores Numericos!!!")
                        End If

                    Else
                        Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                            Label22.Visible = True
                        Else
                            Label22.Visible = False
                        End If


                        iniciopromo = sentFuncion.Descripcion_Tabla("INICIOOFERTA", "VENTASCONFIG", "CODEMPRESA", EmpCodigo & "' --", EmpCodigo, True)
                        finpromo = sentFuncion.Descripcion_Tabla("FINOFERTA", "VENTASCONFIG", "CODEMPRESA", EmpCodigo & "' --", EmpCodigo, True)

                        codtipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True)

                        If (CDate(TextBox5.Text) >= CDate(iniciopromo) And CDate(TextBox5.Text) <= CDate(finpromo)) Or codtipocliente = tipocliente Then

                        Else
                            MsgBox("Cliente no asociado a la facturación Distri-Tigre", vbCritical, "ATENCIÓN!")
                            TextBox2.Focus()
                            Exit Sub
                        End If

                        TextBox7.Text = ""
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            Dim est As Integer
                            est = 0
                            est = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                            If est = 1 Then
                                Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                CargarCliente(1)
                                Exit Sub
                            Else
                                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)

                                sentFunction.ActualizaIRP(TextBox2.Tag, EmpCodigo)
                            End If
                        End If
                    End If


                    If TextBox2.Text.Trim <> "9999" Then
                        ruc = ""
                        cedula = ""
                        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)

                        If cedula.Trim <> "" Then
                            If cedula.Length > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                TextBox2.Focus()
                                Exit Sub
                            End If
                            If IsNumeric(cedula) = False Then
                                MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                TextBox2.Focus()
                                Exit Sub
                            End If
                            i = cedula.Trim.Length
                            For j = 0 To i - 1
                                Dim cadena1 As String = cedula.Substring(j, 1)
                                Dim cadena3 As String = cedula.Substring(j, 1)
                                If InStr(Caracter, cadena1, vbTextCompare) <> 0 Then
                                    MsgBox("No debe ingresar guión(-)")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            Next
                        End If


                        If ruc = "" And cedula = "" Or ruc = "0" Or cedula = "0" Then

                            Mensaje("No puede facturar con este Cliente")
                            TextBox2.Focus()
                            Exit Sub
                        End If

                        If ruc <> "" Then
                            If ruc.LastIndexOf("-") + 1 > 0 Then
                                Dim cadenanumruc, cadenanumdv As String
                                Dim digitoruc, digitoingr As String
                                cadenanumruc = ruc.Substring(0, ruc.LastIndexOf("-"))

                                If (ruc.LastIndexOf("-") + 1) < (Len(ruc.Trim)) Then
                                    cadenanumdv = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                    digitoruc = sentFuncion.getDV(cadenanumruc)
                                    digitoingr = cadenanumdv
                                    If digitoruc <> digitoingr Then
                                        MsgBox("El digito verificador ingresado en el Ruc es incorrecto No se puede facturar")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                End If
                            Else
                                MsgBox("El formato ingresado es incorrecto")
                                TextBox2.Focus()
                                Exit Sub
                            End If

                            i = ruc.Trim.Length
                            Dim cadena1 As String
                            For j = 0 To i - 1
                                cadena1 = ruc.Substring(j, 1)
                            Next
                            If InStr(Caracter, cadena1, vbTextCompare) <> 0 Then
                                MsgBox("Debe ingresar el digito verificador ")
                                TextBox2.Focus()
                            Else

                            End If
                        Else

                        End If

                    Else

                    End If
                Else
                    Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                End If
            Else

            End If
        Else

        End If
    End Sub


    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled Then

            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If TextBox3.Text <> "" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)

                MonedaPredeterminadaDetalle()
                nomImpresora = ""
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina3, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            If cmdGrabar.Text = "&Grabar" Then
                                numero = CStr(dr.Item("ultimo") + 1)
                                TextBox4.Text = numero
                            End If
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try


                If TextBox4.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            Else
                Mensaje("No existe tipo de comprobante")
                TextBox3.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Dim coddoc As Long
        Dim con As Long
        Dim xten As Long
        Dim xten1 As Long
        Dim ven As Long
        Dim cant As Long

        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    coddoc = CLng(TextBox3.Tag)

                    xten = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text.Replace("'", "''"), EmpCodigo & " AND CODCOMPROBANTE = " & coddoc & " ", True)
                    If xten = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        'valido que tipo de precio sea el mismo que el del comprobante
                        If cmdGrabar.Text = "&Grabar" Then
                            con = sentFuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text.Replace("'", "''"), EmpCodigo & " AND CODCOMPROBANTE = " & coddoc & " AND TIPOPRECIO = " & tipoPrecio & " ", True)

                            If con = 0 Then
                                If tipoPrecio = 1 Then
                                    Mensaje(" ESTE COMPROBANTE ES DEL TIPO DETALLE  Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO MAYORISTA !!!")
                                    TextBox4.Focus()
                                    Exit Sub
                                ElseIf tipoPrecio = 2 Then
                                    Mensaje(" ESTE COMPROBANTE ES DEL TIPO MAYORISTA Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO DETALLE !!!")
                                    TextBox4.Focus()
                                    Exit Sub
                                End If
                            End If

                            TextBox1.Text = CStr(xten)

                            If cmdGrabar.Enabled Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            HabilitarBotones()

                            AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            CargarDetalle()

                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else

            If TextBox4.Text.Length > 0 Then
                'validamos que tipo de comprobante sea el migno que la pantalla q esta ingresando porfa cosa delicada
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                Else
                    coddoc = CLng(TextBox3.Tag)
                    TextBox4.Text = TextBox4.Text.ToUpper
                    xten1 = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text.Replace("'", "''"), EmpCodigo & " AND CODCOMPROBANTE = " & coddoc & " AND TIPOPRECIO = " & tipoPrecio & " ", True)
                    TextBox1.Text = CStr(xten1)
                    If xten1 = 0 Then
                        Mensaje("COMPROBANTE NO EXISTE O NO CORRESPONDE A ESTE TIPO DE PRESUPUESTO!!!")
                    Else
                        HabilitarBotones()

                        AsignarDataBindsBuscar(TextBox1.Text)
                        CargarDatos = True
                        CargarDetalle()

                    End If
                End If
            End If

        End If
        cant = CLng(TextBox3.Tag)
        ven = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text.Replace("'", "''"), EmpCodigo & " AND CODCOMPROBANTE = " & cant & " ", True)

        If ven = "0" Then
            TextBox2.ReadOnly = False
        End If
        Exit Sub

    End Sub

    Private Sub TextBox6_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox6.Validated

        Dim descodmod As String

        If cmdGrabar.Enabled Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
            If TextBox6.Tag = 0 Then
                TextBox6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
            Else
                descodmod = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
                Label21.Text = descodmod
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If

    End Sub


End Class
End Namespace
