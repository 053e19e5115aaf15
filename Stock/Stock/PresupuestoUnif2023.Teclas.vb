Option Compare Text

#Region "Imports"

Imports System.Drawing.Color
Imports CrystalDecisions.CrystalReports.Engine

#End Region

Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form


    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim charValidos As String = "0123456789-"
        charValidos = charValidos & Chr(keyascii)

        If InStr(charValidos, Chr(keyascii), CompareMethod.Text) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox7.Focus()
            End If

            If keyascii = 42 Then
                If Not TextBox2.ReadOnly Then
                    Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", _
                        "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", _
                        "TELEFONO", "Teléfono", "", "", "", "")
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

        If keyascii = 43 Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, CStr(EmpCodigo), True)

            If TextBox2.Tag <> 0 Then
                CargarCliente(1)
                keyascii = 0
            End If

        End If

        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox4.Focus()
        End If
        If keyascii = 42 Then

            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", _
                "", "", "", "", "", "", "", _
                "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then

            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
            e.Handled = True

        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii >= 48 And keyascii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        If keyascii = 13 Then
            TextBox2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox7.Focus()
        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True
        End If

        If keyascii = 13 Then
            TxtMoneda3.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda3.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub

    Private Sub txtmoneda3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda4.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select

    End Sub

    Private Sub txtmoneda4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then

            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select

    End Sub

    Private Sub txtmoneda5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda6.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then

            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As System.EventArgs) Handles TextBox2.Validated
        Dim n As Integer
        Dim Caracter As String
        Dim Cadena As String = "-"
        Dim rpta As Integer
        If cmdGrabar.Enabled = True Then
            If (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") And TextBox2.ReadOnly = False Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                If TextBox2.Text <> "" Then

                    If TextBox2.Text = "9999" Then
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Call Mensaje("No puede presupuestar a este cliente")
                        Exit Sub
                    Else
                        TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, CStr(EmpCodigo), True)

                        If TextBox2.Tag = 0 Then

                            CargarCliente(0)
                        Else
                            Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), CStr(EmpCodigo), True) = 1 Then
                                Label22.Visible = True
                            Else
                                Label22.Visible = False
                            End If

                            TextBox7.Text = ""
                            Label29.Text = ""

                            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, CStr(EmpCodigo), True)
                            If TextBox7.Tag = 0 Then
                                Call Mensaje("Codigo no existe...Verifique!!!")
                                TextBox7.Focus()
                            Else
                                Dim inactivo As Integer = 0

                                inactivo = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", CStr(TextBox7.Tag), CStr(EmpCodigo), True)
                                If inactivo = 1 Then
                                    Call Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                    CargarCliente(1)
                                    Exit Sub
                                End If
                                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo, True)
                                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)
                                Call sentFunction.ActualizaIRP(TextBox2.Tag, EmpCodigo)
                            End If
                            Dim correo As String = ""
                            correo = sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", CStr(Val(TextBox2.Tag)), EmpCodigo, True)
                            If correo = "" Or correo = "NULL" Then
                                MessageBox.Show("Cliente no tiene correo asociado", "Atención",
                                                         MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Dim ciudad As String = ""
                            ciudad = sentFuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", CStr(Val(TextBox2.Tag)), EmpCodigo, True)
                            If ciudad = "0" Or ciudad = "NULL" Then
                                MessageBox.Show("Verificar ciudad del cliente", "Atención",
                                                         MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        End If
                        If TextBox2.Text.Trim <> "9999" Then
                            ruc = ""
                            cedula = ""
                            ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", CStr(Val(TextBox2.Tag)), EmpCodigo, True)
                            cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", CStr(Val(TextBox2.Tag)), EmpCodigo, True)

                            If cedula.Trim <> "" Then
                                If cedula.Length > 20 Then
                                    MsgBox("La cantidad de digitos ingresados supera al limite")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                                If Not IsNumeric(cedula) Then
                                    MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                                n = Len(cedula.Trim) - 1

                                For i As Integer = 0 To n
                                    Caracter = cedula.Substring(i, 1)
                                    If InStr(Cadena, Caracter, CompareMethod.Text) <> 0 Then
                                        MsgBox("No debe ingresar guión(-)")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                Next
                            End If
                            If (ruc = "" And cedula = "") Or (ruc = "0") Or (cedula = "0") Then
                                Call Mensaje("No puede facturar con este Cliente")
                                TextBox2.Focus()
                                Exit Sub
                            End If
                            If ruc <> "" Then

                                If (ruc.LastIndexOf("-") + 1) > 0 Then
                                    Dim cadena1 As String = ruc.Substring(0, ruc.LastIndexOf("-"))
                                    If (ruc.LastIndexOf("-") + 1) < Len(ruc.Trim) Then
                                        Dim digitoIngresado As String = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                        Dim digitoCalculado As String = sentFuncion.getDV(cadena1)
                                        If digitoCalculado <> digitoIngresado Then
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


                                n = Len(ruc.Trim) - 1
                                For i As Integer = 0 To n
                                    Caracter = ruc.Substring(i, 1)
                                Next
                                If InStr(Cadena, Caracter, CompareMethod.Text) <> 0 Then
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TextBox2.Focus()
                                Else
                                End If

                            Else
                            End If
                        Else

                        End If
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

    Private Sub TextBox3_Validated(sender As Object, e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled = True Then
            Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE",
                                                                         "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

            If TextBox3.Text <> "" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
                MonedaPredeterminadaDetalle()

                nomImpresora = ""
                If cmdGrabar.Text = "&Grabar" Then TextBox4.Text = ""

                Try

                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina3, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            If cmdGrabar.Text = "&Grabar" Then

                                numero = dr("ultimo") + 1
                                TextBox4.Text = numero

                            End If
                        End While


                    Catch

                    Finally
                        dr.Close()
                    End Try

                Catch

                End Try
                If TextBox4.Text = "" Then
                    Call Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If

            Else
                Call Mensaje("No existe tipo de comprobante")
                TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled = True Then

            If cmdGrabar.Text = "&Grabar" Then

                If TextBox4.Text.Length > 0 Then

                    Dim comprobante As Long = CLng(TextBox3.Tag)
                    Dim codpresupuesto As Long = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO",
                                                                           TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & comprobante & " ", True)
                    Dim ventaNeta As Integer = 0
                    ventaNeta = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto",
                                                                           codpresupuesto, EmpCodigo, True)
                    If codpresupuesto <> 0 And ventaNeta = 0 And Me.Tipoventaneta = 1 Then
                        Call Mensaje("Este Presupuesto es de tipo precio bruto")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    End If
                    If codpresupuesto <> 0 And ventaNeta = 1 And Me.Tipoventaneta = 0 Then
                        Call Mensaje("Este Presupuesto es de tipo precio neto")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    End If

                    If codpresupuesto = 0 Then

                        Call Mensaje("Codigo nuevo")

                    Else
                        If Me.cmdGrabar.Text = "&Grabar" Then

                            Dim existe As Long = sentFuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO",
                                                                           TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & comprobante & " AND TIPOPRECIO = " & tipoPrecio & " ", True)
                            If existe = 0 Then
                                If tipoPrecio = 1 Then
                                    Call Mensaje(" ESTE COMPROBANTE ES DEL TIPO DETALLE  Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO MAYORISTA !!!")
                                    TextBox4.Focus()
                                    Exit Sub
                                ElseIf tipoPrecio = 2 Then
                                    Call Mensaje(" ESTE COMPROBANTE ES DEL TIPO MAYORISTA Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO DETALLE !!!")
                                    TextBox4.Focus()
                                    Exit Sub
                                End If
                            End If

                            Me.TextBox1.Text = codpresupuesto
                            If cmdGrabar.Enabled = True Then
                                Call Mensaje("Comprobante ya Existe..!!!")
                            End If

                            ventaNeta = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto",
                                                                           codpresupuesto, EmpCodigo, True)
                            If codpresupuesto <> 0 And ventaNeta = 0 And Me.Tipoventaneta = 1 Then
                                Call Mensaje("Este Presupuesto es de tipo precio bruto")
                                TextBox4.Text = ""
                                TextBox4.Focus()
                                Exit Sub
                            End If
                            If codpresupuesto <> 0 And ventaNeta = 1 And Me.Tipoventaneta = 0 Then
                                Call Mensaje("Este Presupuesto es de tipo precio neto")
                                TextBox4.Text = ""
                                TextBox4.Focus()
                                Exit Sub
                            End If

                            Call HabilitarBotones()
                            Call AsignarDataBindsBuscar(CLng(Me.TextBox1.Text))
                            CargarDatos = True
                            Call CargarDetalle()

                        End If
                    End If
                Else
                    Call Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else

            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Call Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                Dim comprobante As Long = CLng(TextBox3.Tag)
                Dim codpresupuesto As Long

                TextBox4.Text = TextBox4.Text.ToUpper


                codpresupuesto = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO",
                                                            TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & comprobante & " AND TIPOPRECIO = " & tipoPrecio & " ", True)

                TextBox1.Text = codpresupuesto

                If codpresupuesto = 0 Then
                    Call Mensaje("COMPROBANTE NO EXISTE O NO CORRESPONDE A ESTE TIPO DE PRESUPUESTO!!!")


                Else
                    Dim ventaNeta As Integer = 0
                    ventaNeta = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto",
                                                                           codpresupuesto, EmpCodigo, True)
                    If codpresupuesto <> 0 And ventaNeta = 0 And Me.Tipoventaneta = 1 Then
                        Call Mensaje("Esta Presupuesto es de tipo precio bruto")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    End If

                    Call HabilitarBotones()
                    Call AsignarDataBindsBuscar(CLng(Me.TextBox1.Text))
                    CargarDatos = True
                    Call CargarDetalle()
                End If

            End If
        End If

        Dim comprobante1 As Long = CLng(TextBox3.Tag)
        Dim codpresupuesto1 As Long = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO",
                                                                           TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & comprobante1 & " ", True)
        If codpresupuesto1 = CDbl("0") Then
            TextBox2.ReadOnly = False
        End If
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
            If TextBox6.Tag = 0 Then
                TextBox6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
            Else
                Dim moneda As String
                moneda = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
                Label21.Text = moneda
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()

            End If
        End If
    End Sub

    Private Sub MonedaPredeterminadaDetalle()


        Try
            Dim ds As New DataSet

            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        End Try


    End Sub


End Class
End Namespace
