Option Compare Text
Imports Funcion.Funcion
Imports CrystalDecisions.CrystalReports.Engine
Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            Dim IdComprobante As Long
            Dim Hace As Boolean = True
            Dim Hace2 As Boolean = True
            Dim cant As Long = 0
            Dim cant2 As Long = 0
            Dim NumeroOrden As String = ""
            Dim Numeroordenmanual As String = ""

            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            Else
                IdComprobante = CType(TextBox3.Tag, Long)
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " And FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & IdComprobante & "  ", True)
                TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & IdComprobante & " ", True)

                Dim CodigoClienteFactura As Long
                CodigoClienteFactura = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo, True)

                If (UCase(TextBox3.Text.Trim) = "FCON" Or UCase(TextBox3.Text.Trim) = "FCRE") And CodigoClienteFactura = 20451 Then
                    Mensaje("no esta permitido realizar remision a clientes innominados.")
                    TextBox4.Focus()
                    Exit Sub
                End If

                If existeCompro <> 0 Then
                    If Not ClienteTieneDireccion(existeCompro) Then
                        MessageBox.Show("Cliente no posee dirección cargada, favor verifique...", "Remisión", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    End If
                    TextBox43.Text = ""
                    Numeroordenmanual = sentFuncion.ExecuteScalar("select ISNULL(MAX(CONVERT(NUMERIC(20),OPR.NUMORPREPARACION)),0) NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & existeCompro & " ")
                    If Numeroordenmanual = 0 Then
                        'Controlamos si tiene acceso a esta opcion
                        confirmarCargaSINOP()
                        If CargarSINOP = "NO" Then
                            Mensaje("La Orden de preparacion de esta factura aun no se realizo verifique!!!.")
                            TextBox4.Text = ""
                            TextBox4.Focus()
                            Exit Sub
                        Else
                            Principal.ModuloCodigo = "CargarVentaSinOrdenPreparacion"
                            Dim si As Long = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
                            If si = 0 Then
                                MsgBox("Acceso Denegado... Usted no puede REALIZAR LA CARGA comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
                                TextBox4.Text = ""
                                TextBox4.Focus()
                                Exit Sub
                            Else
                                CargarSINOP = "SI"
                            End If
                        End If
                        Hace2 = False
                    Else
                        TextBox43.Text = Numeroordenmanual
                        NumeroOrden = sentFuncion.ExecuteScalar("select ISNULL(MAX(CONVERT(NUMERIC(20),OPR.NUMORPREPARACION)),0) NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & existeCompro & " AND OPR.NUMORPREPARACION = '" & TextBox43.Text & "' HAVING ISNULL(SUM(OPR.CANTIDAD),0) = 0 ")
                        If NumeroOrden <> "" Then
                            MsgBox("AUN NO SE CARGO NINGUN PRODUCTO DE LA ORDEN!!!", MsgBoxStyle.Critical, "ATENCIÓN")
                            TextBox4.Text = ""
                            TextBox4.Focus()
                            Exit Sub
                        End If
                        NumeroOrden = sentFuncion.ExecuteScalar("select ISNULL(MAX(RTRIM(OPR.NUMORPREPARACION)),'0')NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & existeCompro & " AND OPR.NUMORPREPARACION = " & TextBox43.Text.Trim & " HAVING ISNULL(SUM(OPR.PENDIENTE),0)  = 0")
                        If NumeroOrden = "" Then
                            confirmarCargaOP()
                        End If
                        ordenpreparacion = Numeroordenmanual
                        Label69.Text = "N° de Orden: " + ordenpreparacion
                        Label69.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
                        Label69.ForeColor = Color.IndianRed
                        Label69.TextAlign = ContentAlignment.MiddleLeft
                        Label69.Visible = True
                    End If

                End If

                dr = sentEntregaMercaderia.drDetalleVentasOP(Val(TextBox1.Text))
                While dr.Read
                    If dr("CANTIDADVENTA") = dr("CANTIDADENTREGADA") Then
                        cant += 1

                    Else
                        cant2 += 1
                        Hace = False
                    End If
                    If dr("CANTIDADENTREGADA") = dr("CANTIDADPREPARADA") Then
                        cant += 1

                    Else
                        cant2 += 1
                        Hace2 = False
                    End If
                End While
                dr.Close()

                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe, VERIFIQUE LA FECHA DEL MISMO ")
                    TextBox5.Focus()
                Else

                    If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, Principal.EmpCodigo, True) = 1 Then
                        Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    Else
                        If Hace = False And Hace2 = False And CargarOP = "SI" Then '-----NO hace
                            Dim codfac As String
                            codfac = TextBox1.Text

                            AsignarDataBindsBuscar(CType(codfac, Long))
                            DeshabilitarBotones()
                            TextBox6.Focus()

                        Else
                            If NumeroOrden = "" Then
                                Mensaje("Este comprobante AUN NO FUE PREPARADO en su totalidad")
                                TextBox4.Text = ""
                                TextBox4.Focus()
                                Exit Sub
                            Else
                                Mensaje("Este comprobante ya fue entregado en su totalidad")
                                TextBox4.Text = ""
                                TextBox4.Focus()
                            End If
                        End If

                    End If
                End If
            End If
        End If

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = True Then
            Dim IdComprobante As Long
            Dim Hace As Boolean = True
            Dim Hace2 As Boolean = True
            Dim cant As Long = 0
            Dim cant2 As Long = 0
            Dim NumeroOrden As String = ""
            Dim Numeroordenmanual As String = ""

            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If

            IdComprobante = CType(TextBox3.Tag, Long)
            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & IdComprobante & "  ", True)
            TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & IdComprobante & " ", True)

            If existeCompro <> 0 Then

                TextBox43.Text = ""
                Numeroordenmanual = sentFuncion.ExecuteScalar("select ISNULL(MAX(CONVERT(NUMERIC(20),OPR.NUMORPREPARACION)),0) NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & existeCompro & " ")
                If Numeroordenmanual = 0 Then
                    'Controlamos si tiene acceso a esta opcion
                    confirmarCargaSINOP()
                    If CargarSINOP = "NO" Then
                        Mensaje("La Orden de preparacion de esta factura aun no se realizo verifique!!!.")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    Else
                        Principal.ModuloCodigo = "CargarVentaSinOrdenPreparacion"
                        Dim si As Long = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
                        If si = 0 Then
                            MsgBox("Acceso Denegado... Usted no puede REALIZAR LA CARGA comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
                            TextBox4.Text = ""
                            TextBox4.Focus()
                            Exit Sub
                        Else
                            CargarSINOP = "SI"
                        End If
                    End If
                    Hace2 = False
                Else
                    TextBox43.Text = Numeroordenmanual
                    NumeroOrden = sentFuncion.ExecuteScalar("select ISNULL(MAX(CONVERT(NUMERIC(20),OPR.NUMORPREPARACION)),0) NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & existeCompro & " AND OPR.NUMORPREPARACION = '" & TextBox43.Text & "' HAVING ISNULL(SUM(OPR.CANTIDAD),0) = 0 ")
                    If NumeroOrden <> "" Then
                        MsgBox("AUN NO SE CARGO NINGUN PRODUCTO DE LA ORDEN!!!", MsgBoxStyle.Critical, "ATENCIÓN")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    End If
                    NumeroOrden = sentFuncion.ExecuteScalar("select ISNULL(MAX(RTRIM(OPR.NUMORPREPARACION)),'0')NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & existeCompro & " AND OPR.NUMORPREPARACION = " & TextBox43.Text.Trim & " HAVING ISNULL(SUM(OPR.PENDIENTE),0)  = 0")
                    If NumeroOrden = "" Then
                        confirmarCargaOP()
                    End If
                    ordenpreparacion = Numeroordenmanual
                    Label69.Text = "N° de Orden: " + ordenpreparacion
                    Label69.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
                    Label69.ForeColor = Color.IndianRed
                    Label69.TextAlign = ContentAlignment.MiddleLeft
                    Label69.Visible = True
                End If

            End If

            dr = sentEntregaMercaderia.drDetalleVentasOP(Val(TextBox1.Text))
            While dr.Read
                If dr("CANTIDADVENTA") = dr("CANTIDADENTREGADA") Then
                    cant += 1
                Else
                    cant2 += 1
                    Hace = False
                End If
                If dr("CANTIDADENTREGADA") = dr("CANTIDADPREPARADA") Then
                    cant += 1
                Else
                    cant2 += 1
                    Hace2 = False
                End If
            End While
            dr.Close()

            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe, VERIFIQUE LA FECHA DEL MISMO ")
                TextBox5.Focus()
            Else
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, Principal.EmpCodigo, True) = 1 Then
                    Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                Else

                    If Hace = False And Hace2 = False And CargarOP = "SI" Then '-----NO hace
                        Dim codfac As String
                        codfac = TextBox1.Text

                        AsignarDataBindsBuscar(CType(codfac, Long))
                        DeshabilitarBotones()
                        TextBox6.Focus()

                    Else
                        If NumeroOrden = "" Then
                            Mensaje("Este comprobante AUN NO FUE PREPARADO en su totalidad")
                            TextBox4.Text = ""
                            TextBox4.Focus()
                            Exit Sub
                        Else
                            Mensaje("Este comprobante ya fue entregado en su totalidad")
                            TextBox4.Text = ""
                            TextBox4.Focus()
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            EstadoDetalle = 2
            Dim i As Integer, existecodigo As Integer = 0

            For i = 1 To detEntrega.Rows.Count
                If detEntrega.Rows(i - 1)("codigo") = TextBox9.Text Then
                    existecodigo = 1
                    Linea = i
                    Exit For
                End If
            Next
            If existecodigo = 0 Then
                Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
                Exit Sub
            Else
                CargarLinea()
            End If
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text <> "" Then
            existeCompro = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text, Principal.EmpCodigo, True)

            If existeCompro = 0 Then
                Mensaje("Sucursal no existe")
                TextBox8.Text = ""
                TextBox8.Focus()
            End If
            detEntrega.Rows(Linea - 1)("Sucursal") = TextBox8.Text
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
            If Not TextBox19.Tag = 0 Then Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, Principal.EmpCodigo, True)
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
            If Not TextBox21.Tag = 0 Then Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, Principal.EmpCodigo, True)
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
        Else
            Dim Idcomprobante As Long
            If TextBox19.Text = "" Or TextBox19.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox19.Focus()
                Exit Sub
            End If

            Idcomprobante = CType(TextBox19.Tag, Long)

            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & Idcomprobante & " ", True)

            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox20.Text = ""
                TextBox19.Focus()
            Else
                TextBox20.Tag = existeCompro
            End If
        End If

    End Sub
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
        Else
            Dim Idcomprobante As Long
            If TextBox21.Text = "" Or TextBox21.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox21.Focus()
                Exit Sub
            Else
                Idcomprobante = CType(TextBox21.Tag, Long)

                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & Idcomprobante & " ", True)

                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    TextBox22.Text = ""
                    TextBox21.Focus()
                Else
                    TextBox22.Tag = existeCompro
                End If
            End If
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, Principal.EmpCodigo, True)
            End If
        End If
    End Sub
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Not TextBox29.Tag = 0 Then
                If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = '" & Replace(TextBox29.Text.Trim, "'", "''") & "'  AND FECHAENTREGA = '" & Replace(TextBox30.Text, "'", "''") & "' and CODSUCURSAL = " & Principal.SucCodigo & " and CODEMPRESA = ", Principal.EmpCodigo) Then
                    Mensaje("El número de Remisión generado ya existe")
                Else
                    TextBox30.Focus()
                End If
            End If
        End If
    End Sub

End Class
End Namespace
