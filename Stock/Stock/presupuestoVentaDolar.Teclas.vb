Option Compare Text

Imports Funcion.Funcion
Imports BD.BD
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports Emailer
Imports SentDetallePc.DetPc
Imports FacturacionElectronica
Imports FnFE

Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form


    '    SENTENCIA CUANDO HAY ENTER EN CUALQUIER TEXT
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If

            If KeyAscii = 42 Then
                If (Not TextBox2.ReadOnly) Then
                    Call Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "", "", "")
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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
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
        End Select

    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
        End Select

    End Sub

    Private Sub txtmoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
        End Select

    End Sub

    Private Sub txtmoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
        End Select
    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Dim Longitud, I As Integer
        Dim caracter As String = "-"
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or (cmdGrabar.Text = "&GrabarMod." And TextBox2.ReadOnly = False) Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                If TextBox2.Text <> "" Then
                    If TextBox2.Text.Trim = "9999" Then
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Mensaje("No puede presupuestar a este cliente")
                        Exit Sub
                    End If

                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                    If TextBox2.Tag = 0 Then
                        CargarCliente(0)
                    Else
                        sentFunction.ActualizaIRP(CInt(TextBox2.Tag), EmpCodigo)
                        Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                            Label22.Visible = True
                        Else
                            Label22.Visible = False
                        End If

                        TextBox7.Text = ""
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            'Buscar Vendedor
                            Dim Estadovendedor As Integer = 0
                            Estadovendedor = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)

                            If Estadovendedor = 1 Then
                                Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")

                                CargarCliente(1)
                                Exit Sub
                            End If

                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)
                        End If
                        Dim correo As String = sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                        If correo = "" Or correo = "NULL" Then
                            MessageBox.Show("Cliente no tiene correo asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Dim ciudad As String = sentFuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                        If ciudad = "0" Or ciudad = "NULL" Then
                            MessageBox.Show("Verificar ciudad del cliente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    If TextBox2.Text.Trim <> "9999" Then
                        ruc = ""
                        cedula = ""
                        direccion1 = ""

                        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                        direccion1 = sentFuncion.Descripcion_Tabla("DIRECCION", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)

                        If cedula.Trim <> "" Then
                            If Len(cedula) > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                TextBox2.Focus()
                                Exit Sub
                            Else
                                If IsNumeric(cedula) = False Then
                                    MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            End If

                            Longitud = CInt(cedula.Trim.Length)
                            For I = 0 To Longitud - 1
                                Dim Mid = cedula.Substring(I, 1)
                                Dim Mid1 = cedula.Substring(I, 1)
                                If InStr(caracter, Mid, CompareMethod.Text) Then
                                    MsgBox("No debe ingresar guión(-)")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            Next
                        End If

                        If (ruc = "" And cedula = "") Or ruc = "0" Or cedula = "0" Then
                            Mensaje("No puede facturar con este Cliente")
                            TextBox2.Focus()
                            Exit Sub
                        End If

                        If ruc <> "" Then
                            If (ruc.LastIndexOf("-") + 1) > 0 Then
                                Dim cadena = ruc.Substring(0, ruc.LastIndexOf("-"))
                                If (ruc.LastIndexOf("-") + 1) < Len(ruc.Trim) Then
                                    Dim dv = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                    Dim dvC = sentFuncion.getDV(cadena)
                                    If dvC <> dv Then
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
                            Longitud = CInt(ruc.Trim.Length)
                            Dim Mid As String = Nothing
                            For I = 0 To Longitud - 1
                                Mid = ruc.Substring(I, 1)
                            Next
                            If InStr(caracter, Mid, CompareMethod.Text) Then
                                MsgBox("Debe ingresar el digito verificador ")
                                TextBox2.Focus()
                                Exit Sub
                            End If
                        End If
                        TextBox2.ReadOnly = False
                    Else
                        TextBox2.ReadOnly = True
                        Longitud = CInt(ruc.Trim.Length)
                        Dim Mid As String = Nothing
                        For I = 0 To Longitud - 1
                            Mid = ruc.Substring(I, 1)
                        Next

                        If InStr(caracter, Mid, CompareMethod.Text) Then
                            MsgBox("Debe ingresar el digito verificador ")
                            TextBox2.Focus()
                        End If
                    End If
                Else
                    Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled Then

            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20,
                                                                    "CODCOMPROBANTE",
                                                                    "TIPOCOMPROBANTE",
                                                                    "DESCOMPROBANTE",
                                                                    "NUMTIPOCOMPRO",
                                                                    EmpCodigo))
            If TextBox3.Text <> "" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
                MonedaPredeterminadaDolares()
                nomImpresora = ""
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina3, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            If cmdGrabar.Text = "&Grabar" Then
                                numero = dr("ultimo") + 1
                                TextBox4.Text = numero
                            End If
                        End While
                    Catch ex As Exception
                        If cmdGrabar.Text = "&Grabar" Then TextBox4.Text = ""
                        Mensaje(ex.Message)
                        Exit Sub
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    If cmdGrabar.Text = "&Grabar" Then TextBox4.Text = ""
                    Mensaje(ex.Message)
                    Exit Sub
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
        Dim CodPresupu As Int64
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim cod As Int64 = TextBox3.Tag
                    CodPresupu = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & cod & " ", True)
                    Dim comprobanteNeto As Integer = 0
                    comprobanteNeto = CInt(sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", CodPresupu, EmpCodigo, True))

                    If CodPresupu <> 0 And comprobanteNeto = 1 Then
                        Mensaje("Esta Presupuesto es de tipo precio neto")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    End If


                    If CodPresupu = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        Dim resultado As Int64 = sentFuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & cod & " AND TIPOPRECIO = " & tipoPrecio & " ", True)

                        If resultado = 0 Then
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

                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = CodPresupu
                            If cmdGrabar.Enabled Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            comprobanteNeto = CInt(sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", CodPresupu, EmpCodigo, True))

                            If CodPresupu <> 0 And comprobanteNeto = 1 Then
                                Mensaje("Esta Presupuesto es de tipo precio neto")
                                TextBox4.Text = ""
                                TextBox4.Focus()
                                Exit Sub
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
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                Dim cod As Int64 = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper
                Dim resultado As Int64 = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & cod & " AND TIPOPRECIO = " & tipoPrecio & " ", True)

                TextBox1.Text = resultado

                If resultado = 0 Then
                    Mensaje("COMPROBANTE NO EXISTE O NO CORRESPONDE A ESTE TIPO DE PRESUPUESTO!!!")
                Else
                    Dim comprobanteNeto As Integer = 0
                    comprobanteNeto = CInt(sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", resultado, EmpCodigo, True))

                    If resultado <> 0 And comprobanteNeto = 1 Then
                        Mensaje("Esta Presupuesto es de tipo precio neto")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    End If

                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                End If
            End If
        End If

        Dim cod2 As Int64 = TextBox3.Tag

        Dim Resultado2 As Int64 = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & cod2 & " ", True)

        If Resultado2 = "0" Then
            TextBox2.ReadOnly = False
        End If
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Dim Descrip As String
        If cmdGrabar.Enabled Then
            Label21.Text = ""

            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)

            If TextBox6.Tag = 0 Then
                TextBox6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
            Else
                Descrip = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
                Label21.Text = Descrip

                Call DecimalMoneda()
                Call DecimalCotizacion()
                Call MonedaCotizacion()

            End If
        End If
    End Sub

End Class
End Namespace
