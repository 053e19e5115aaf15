Option Compare Text

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox2.Text = "" Then
                    Mensaje("Debe ingresar un cliente")
                    TextBox2.Focus()
                    Return
                Else
                    If TextBox3.Text = "" Then
                        TextBox3.Focus()
                    ElseIf TextBox4.Text = "" Then
                        TextBox4.Focus()
                    ElseIf TextBox5.Text = "" Then
                        TextBox5.Focus()
                    Else
                        TextBox9.Focus()
                    End If
                End If
            End If

            If KeyAscii = 42 Then
                e.Handled = True
                Call MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas = 0 Then
                Else
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label19.Text = MdBuscador.Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox4.Focus()

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE T INNER JOIN DETPC D ON D.CODCOMPROBANTE = T.CODCOMPROBANTE", "DESCOMPROBANTE", "T.CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "T.FISCAL = 1 AND T.NCREDITO = 1 AND D.IP = '" + Principal.IpMaquina + "' AND T.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then TextBox5.AppendText("/")   ' Agrega la / usada para meses y años 
        End If

        If KeyAscii = 13 Then TextBox13.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub


    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If

        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub


    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled = True Then BuscarProductos()
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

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
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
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
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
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
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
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
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda6.Focus()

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

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "NUMCLIENTE", CStr(Principal.EmpCodigo)))

        If TextBox2.Text = "" Then
            Mensaje("Debe ingresar un cliente")
            TextBox2.Focus()
            Return
        Else
            If TextBox3.Text = "" Then
                TextBox3.Focus()
            ElseIf TextBox4.Text = "" Then
                TextBox4.Focus()
            ElseIf TextBox5.Text = "" Then
                TextBox5.Focus()
            Else
                TextBox9.Focus()
            End If
        End If


        If cmdGrabar.Enabled = True Then
            If TextBox2.Text.Length > 0 Then
                If Not TextBox2.Tag = 0 Then
                    tipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo, True)

                    Call MonedaPredeterminada()
                    TextBox13.Text = ""
                    Label29.Text = ""
                    TextBox13.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo, True)
                    If TextBox13.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox13.Focus()
                    Else
                        TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, Principal.EmpCodigo, True)
                        Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, Principal.EmpCodigo, True)
                        'Asigna al textbox13 y al label29 el Vendedor vinculado al cliente
                    End If

                    Dim Ruc As String
                    Ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)

                    If Ruc = "44444401-7" Then
                        Mensaje("No se puede realizar una Devolución a este cliente")
                        TextBox2.Text = ""
                        TextBox2.Tag = 0
                        TextBox2.Focus()
                    End If



                End If

            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim dateedit As Integer
        Dim dateedit2 As Integer

        'Si esta en la PC Facturero se le concatena una "E"
        If Principal.PCElectronico Then
            If TextBox3.Text.Length > 0 Then
                If Not (TextBox3.Text.Trim.Substring(TextBox3.Text.Trim.Length - 1, 1) = "E") Then
                    TextBox3.Text = String.Concat(TextBox3.Text, "E")
                End If
            End If
        End If


        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(Principal.EmpCodigo)))
        If Not TextBox3.Tag = "0" Then 'si existe el tipo de comprobante continua

            Dim Escliente As String = ""

            'Chequea que exista el tipo de comprobante para la secuencia de las PC, sino retorna
            Escliente = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(TC.NUMTIPOCOMPRO),'') FROM DETPC D " & _
                                                " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE" & _
                                                " WHERE IP = '" & Principal.IpMaquina & "'" & _
                                                " AND D.CODEMPRESA = " & Principal.EmpCodigo & _
                                                " AND TC.NCREDITO = 1 AND TC.NUMTIPOCOMPRO='" & TextBox3.Text.Trim.Replace("'", "''") & "' ")

            If Escliente.Trim = "" Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text.Trim & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            'Busca el tipo de comprobante que tiene asignado para esta pc -- caja
            Escliente = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D " & _
                                                  " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE" & _
                                                  " WHERE IP = '" & Principal.IpMaquina2 & "'" & _
                                                  " AND D.CODEMPRESA = " & Principal.EmpCodigo & _
                                                  " AND TC.NCREDITO = 1 ")


            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Escliente, Principal.EmpCodigo, True)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & Escliente & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If


            If Not Val(TextBox3.Tag) = 0 Then
                Label20.Text = (sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True))

                Principal.nomImpresora = ""
                Try
                    dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina2, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        Do While dr.Read
                            numero = dr("ultimo") + 1
                            NroTimbrado = dr("nrotimbrado")
                            iniciovigencia = dr("FECHAVALIDEZINICIO")
                            finvigencia = dr("FECHAVALIDEZFIN")
                            NroSerie = dr("SERIE")


                            If numero.Length = 7 Then
                                TextBox4.Text = Principal.SucursalTimbrado & Principal.PuntoExpedicion & numero
                            Else
                                For i = numero.Length + 1 To 7
                                    numero = "0" + numero
                                    TextBox4.Text = Principal.SucursalTimbrado & Principal.PuntoExpedicion & numero
                                Next
                            End If
                        Loop
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try

                Dim vali As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = '" & Principal.IpMaquina2 & "' AND CODSUCURSAL = " & Principal.SucCodigo & " and CODCOMPROBANTE", codcompro, Principal.EmpCodigo, True)

                If vali <> "0" Then
                    If CDate(Me.TextBox5.Text.Trim) > CDate(vali) And vali <> "" Then
                        MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & _
                               " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                        Me.TextBox4.Text = ""
                        Me.TextBox3.Focus()

                        Exit Sub
                    End If
                Else
                    Mensaje("Debe definir una fecha de validez del Timbrado")
                End If

                dateedit = sentFuncion.Descripcion_Tabla("ISNULL(ULTIMO,0)", "DETPC", " IP = '" & Principal.IpMaquina2 & "' AND CODSUCURSAL = " & Principal.SucCodigo & " and CODCOMPROBANTE", codcompro, Principal.EmpCodigo, True)
                dateedit2 = sentFuncion.Descripcion_Tabla("ISNULL(RANGO2,0)", "DETPC", " IP = '" & Principal.IpMaquina2 & "' AND CODSUCURSAL = " & Principal.SucCodigo & " and CODCOMPROBANTE", codcompro, Principal.EmpCodigo, True)

                If dateedit + 1 > dateedit2 Then
                    MsgBox("Supera el rango otorgado por la SET, " & vbCrLf & _
                          " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                    Me.Dispose()
                    Exit Sub
                End If


                If Me.TextBox3.Text = "" Then
                    Mensaje("Debe Ingresar el Tipo de comprobante para la Operación")
                    Me.TextBox3.Focus()
                    Exit Sub
                End If

                If Me.TextBox4.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If

            Else
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim tipcomp As Long
                    Dim dev As Long
                    tipcomp = TextBox3.Tag
                    dev = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, CStr(Principal.EmpCodigo) & " AND TIMBRADO = '" & NroTimbrado & "' " & " AND CODCOMPROBANTE = " & tipcomp & " ", True)
                    If dev = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = dev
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
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Return
                End If
                Dim tipcomp As Long
                Dim dev As Long
                tipcomp = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper
                dev = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, CStr(Principal.EmpCodigo) & " AND FECHADEVOLUCION = '" & TextBox5.Text.Replace("'", "''") & "' " & " AND CODCOMPROBANTE = " & tipcomp & " ", True)
                TextBox1.Text = dev
                If dev = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        If cmdGrabar.Enabled Then

            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, CStr(Principal.EmpCodigo), True)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                If TextBox6.Text.Trim = "DL" Then

                    If Verificarcotizacion() = False Then
                        MessageBox.Show("No existe una cotización cargada para la fecha " & DateTime.Now.ToString("dd/MM/yyyy"), "Cotización", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        TextBox6.Tag = 0
                        TextBox6.Text = ""
                        Label26.Text = ""
                        TextBox6.Focus()
                        Exit Sub
                    End If

                End If

                Dim desMoneda As String
                desMoneda = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
                Label21.Text = desMoneda
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If

    End Sub

    Private Function Verificarcotizacion() As Boolean
        Dim retorno As Boolean = sentFuncion.Validar_Tabla("CODMONEDA", "COTIZACION", "CODMONEDA = " & TextBox6.Tag & " AND FECHAMOVIMIENTO ", DateTime.Now.ToString("dd/MM/yyyy"), CStr(Principal.EmpCodigo), True) > 0
        Return retorno
    End Function

End Class
End Namespace
