Imports System.Data.SqlClient
Imports Funcion
Imports Reportes
Imports BD
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If Me.TextBox3.Text.Length > 0 Then
            If Not Me.TextBox3.Tag = 0 Then
                Dim val As Integer
                val = CInt(sentFuncion.ExecuteScalar("SELECT  CODCOMPROBANTE FROM TIPOCOMPROBANTE TC WHERE EXISTS (SELECT DISTINCT CODCOMPROBANTE FROM VENTAS V WHERE V.CODCOMPROBANTE = TC.CODCOMPROBANTE ) AND TC.CODCOMPROBANTE = " & Me.TextBox3.Tag))
                Dim val2 As Integer
                val2 = CInt(sentFuncion.ExecuteScalar("SELECT  CODCOMPROBANTE FROM TIPOCOMPROBANTE TC WHERE EXISTS (SELECT DISTINCT CODCOMPROBANTE FROM TRANFERENCIA T WHERE T.CODCOMPROBANTE = TC.CODCOMPROBANTE ) AND TC.CODCOMPROBANTE = " & Me.TextBox3.Tag))
                Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, EmpCodigo, True)
                If Me.Label20.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    Me.TextBox3.Tag = 0
                    Me.TextBox3.Text = ""
                    Me.Label20.Text = ""
                    Me.TextBox3.Focus()
                End If
                venta = 0
                transf = 0
                If val > 0 Then
                    venta = 1
                ElseIf val2 > 0 Then
                    transf = 1
                End If
                If venta = 0 And transf = 0 Then
                    Mensaje("Este comprobante no se puede utilizar en esta PANTALLA")
                    Me.TextBox3.Tag = 0
                    Me.TextBox3.Text = ""
                    Me.Label20.Text = ""
                    Me.TextBox3.Focus()
                End If
            End If
        End If

        nomImpresora = ""

        Try

        dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)

        Try
            While dr.Read
                Timbrado = dr.Item("nrotimbrado")
            End While

        Catch ex As Exception

        Finally
            dr.Close()
        End Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled = False Then

        Else


            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
            Else

                Dim lCodDetventa As Long
                Dim lsCodVenta As String
                Dim lbRetorno As Boolean = True
                Dim lnContCero As Long = 0
                Dim lnSigue As Long = 0

                Dim estadoVen As Long = 0

                Dim respuesta1 As Integer


                lCodDetventa = CLng(TextBox3.Tag)

                If venta = 1 Then
                    Me.TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODCOMPROBANTE = " & lCodDetventa & "AND NUMVENTA", Me.TextBox4.Text, EmpCodigo, True)
                    existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lCodDetventa & "  ", True)
                    TextBox1.Text = CStr(sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lCodDetventa & " ", True))
                ElseIf transf = 1 Then
                    existeCompro = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", Me.TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lCodDetventa & "  ", True)
                    TextBox1.Text = CStr(sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", Me.TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lCodDetventa & " ", True))
                End If

                If venta = 1 Then
                    Me.dr = Me.sentEntregaMercaderia.drDetalleRemision2(Val(TextBox1.Text), venta)
                ElseIf transf = 1 Then
                    Me.dr = Me.sentEntregaMercaderia.drDetalleRemisionTransf(Val(TextBox1.Text), venta)
                End If

                If venta = 1 Then
                    estadoVen = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True)
                    If estadoVen = 1 Then
                        If Me.dr IsNot Nothing Then Me.dr.Close()
                        Mensaje("Este comprobante ya fue facturado, no se puede entregar")
                        Me.TextBox4.Text = ""
                        Me.TextBox4.Focus()
                        Exit Sub
                    End If
                Else
                    estadoVen = sentFuncion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", existeCompro, EmpCodigo, True)
                    If estadoVen = 0 Then
                        If Me.dr IsNot Nothing Then Me.dr.Close()
                        Mensaje("Este comprobante uya no existe dentro de las TRANSFERENCIAS")
                        Me.TextBox4.Text = ""
                        Me.TextBox4.Focus()
                        Exit Sub
                    End If
                End If

                If venta = 1 Then
                    If Me.dr.HasRows = True Then
                        While Me.dr.Read
                            If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                                lnContCero = lnContCero + 1
                            Else
                                lnSigue = lnSigue + 1
                                lbRetorno = False
                            End If
                        End While
                        dr.Close()
                    Else
                        dr.Close()
                        lbRetorno = False
                    End If
                ElseIf transf = 1 Then
                    If Me.dr.HasRows = True Then
                        While Me.dr.Read
                            If dr("CANTIDADTRANFERENCIA") = dr("CANTIDADENTREGA") Then
                                lnContCero = lnContCero + 1
                            Else
                                lnSigue = lnSigue + 1
                                lbRetorno = False
                            End If
                        End While
                        dr.Close()
                    Else
                        dr.Close()
                        lbRetorno = False
                    End If
                End If

                If existeCompro = 0 Then
                    Mensaje("Comprobante  no Existe, VERIFIQUE LA FECHA DEL MISMO ")
                    Me.TextBox5.Focus()
                Else
                    If venta = 1 Then
                        respuesta1 = CInt(sentFuncion.Validar_Tabla("CODVENTA", "REMISION", "CODVENTA", existeCompro, EmpCodigo, True))
                    ElseIf transf = 1 Then
                        respuesta1 = CInt(sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "REMISION", "CODTRANSFERENCIA", existeCompro, EmpCodigo, True))
                    End If
                    If lbRetorno = False Then
                        lsCodVenta = TextBox1.Text

                        If venta = 1 Then
                            Call CargarDatosComprobante(lsCodVenta)
                        ElseIf transf = 1 Then
                            Call CargarDatosComprobantetranf(lsCodVenta)
                        End If

                        Call DeshabilitarBotones()
                        Me.TextBox6.Focus()
                    Else
                        Mensaje("Este comprobante ya fue entregado en su totalidad")
                        Me.TextBox4.Text = ""
                        Me.TextBox4.Focus()
                        Exit Sub
                    End If
                End If

                If transf = 1 Then
                    Me.Label1.Text = "Sucursal Destino"
                    Me.Label28.Visible = False
                    Me.TextBox7.Visible = False
                Else
                    Me.Label1.Text = "Cliente"
                    Me.Label28.Visible = True
                    Me.TextBox7.Visible = True
                End If

            End If

        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If Me.cmdGrabar.Enabled = False Then

        Else

            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
            Else

                Dim lCodDetventa As Long
                Dim lsCodVenta As String
                Dim lbRetorno As Boolean = True
                Dim lnContCero As Long = 0
                Dim lnSigue As Long = 0

                Dim estadoVen As Long = 0

                Dim respuesta1 As Integer


                lCodDetventa = CLng(TextBox3.Tag)


                If venta = 1 Then
                    existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lCodDetventa & "  ", True)
                    TextBox1.Text = CStr(sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lCodDetventa & " ", True))

                ElseIf transf = 1 Then
                    existeCompro = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", Me.TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lCodDetventa & "  ", True)
                    TextBox1.Text = CStr(sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", Me.TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lCodDetventa & " ", True))

                End If


                If venta = 1 Then
                    Me.dr = Me.sentEntregaMercaderia.drDetalleRemision2(Val(TextBox1.Text), venta)
                ElseIf transf = 1 Then
                    Me.dr = Me.sentEntregaMercaderia.drDetalleRemisionTransf(Val(TextBox1.Text), transf)
                End If

                If venta = 1 Then
                    estadoVen = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True)
                    If estadoVen = 1 Then
                        If Me.dr IsNot Nothing Then Me.dr.Close()
                        Mensaje("Este comprobante se encuentra anulado, no se puede entregar")
                        Me.TextBox4.Text = ""
                        Me.TextBox4.Focus()
                        Exit Sub
                    End If
                ElseIf transf = 1 Then
                    estadoVen = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", existeCompro, EmpCodigo, True)
                    If estadoVen = 0 Then
                        If Me.dr IsNot Nothing Then Me.dr.Close()
                        Mensaje("Este comprobante se encuentra anulado, no se puede entregar")
                        Me.TextBox4.Text = ""
                        Me.TextBox4.Focus()
                        Exit Sub
                    End If
                End If


                If venta = 1 Then
                    If Me.dr.HasRows = True Then
                        While Me.dr.Read
                            If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                                lnContCero = lnContCero + 1
                            Else
                                lnSigue = lnSigue + 1
                                lbRetorno = False
                            End If
                        End While
                        dr.Close()
                    Else
                        dr.Close()
                        lbRetorno = False
                    End If
                ElseIf transf = 1 Then
                    If Me.dr.HasRows = True Then
                        While Me.dr.Read
                            If dr("CANTIDADTRANFERENCIA") = dr("CANTIDADENTREGA") Then
                                lnContCero = lnContCero + 1
                            Else
                                lnSigue = lnSigue + 1
                                lbRetorno = False
                            End If
                        End While
                        dr.Close()
                    Else
                        dr.Close()
                        lbRetorno = False
                    End If
                End If

                If venta = 1 Then
                    respuesta1 = CInt(sentFuncion.Validar_Tabla("CODVENTA", "REMISION", "CODVENTA", existeCompro, EmpCodigo, True))
                ElseIf transf = 1 Then
                    respuesta1 = CInt(sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "REMISION", "CODTRANSFERENCIA", existeCompro, EmpCodigo, True))
                End If

                If lbRetorno = False Then
                    lsCodVenta = TextBox1.Text
                    If venta = 1 Then
                        Call CargarDatosComprobante(lsCodVenta)
                    ElseIf transf = 1 Then
                        Call CargarDatosComprobantetranf(lsCodVenta)
                    End If
                    Call DeshabilitarBotones()
                    Me.TextBox4.Enabled = False
                    Me.TextBox3.Enabled = False
                    Me.TextBox5.Enabled = False
                    Me.TextBox6.Focus()
                Else
                    Mensaje("Ese comprabante ya fue entregado en su totalidad")
                    Me.TextBox4.Text = ""
                    Me.TextBox4.Focus()
                    Exit Sub
                End If

                If transf = 1 Then
                    Me.Label1.Text = "Sucursal Destino:"
                    Me.Label28.Visible = False
                    Me.TextBox7.Visible = False
                End If
            End If
        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        Dim lDato As Long

        If TextBox9.Text.Trim = "" Then
        Else
            lDato = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo, True)
            If Not lDato = 0 Then
                If Me.EstadoDetalle = 0 Then  'agrego nuevo item
                    Me.TextBox10.Text = ""
                    Me.TextBox10.Tag = 0
                    Dim i As Integer
                    For i = 1 To Me.detEntrega.Rows.Count
                        If Me.EstadoDetalle = 2 And Not i = Me.Linea Then
                            If Me.detEntrega.Rows(i - 1).Item("codigo") = Me.TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                Me.TextBox9.Focus()
                                Exit Sub
                            End If
                        Else
                            If Me.EstadoDetalle = 0 Then
                                If Me.detEntrega.Rows(i - 1).Item("codigo") = Me.TextBox9.Text Then
                                    Mensaje("Ya existe este codigo en el detalle...!")
                                    Me.TextBox9.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                    Me.TextBox9.Tag = lDato
                    Me.TextBox10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", lDato, EmpCodigo, True)
                End If
            Else
                Mensaje("Producto no existe, Favor Verifique")
                TextBox9.Text = ""
                TextBox9.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim lExiste As Long
        Dim lCodigoSucursal As String

        If TextBox8.Text <> "" Then
            existeCompro = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox8.Text, EmpCodigo, True)
            If existeCompro = 0 Then
                Mensaje("Sucursal no existe")
                TextBox8.Text = ""
                TextBox8.Focus()
            End If

            detEntrega.Rows(Me.Linea - 1).Item("Sucursal") = Me.TextBox8.Text
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.TextBox14.Text = "" Or Me.TextBox14.Text = "0" Then
            Me.TextBox14.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox14, Me.Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.TextBox15.Text = "" Or Me.TextBox15.Text = "0" Then
            Me.TextBox15.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox15, Me.Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.TextBox16.Text = "" Or Me.TextBox16.Text = "0" Then
            Me.TextBox16.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox16, Me.Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If

    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.TextBox18.Text = "" Or Me.TextBox18.Text = "0" Then
            Me.TextBox18.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox18, Me.Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.TextBox19.Text = "" Or Me.TextBox19.Text = "0" Then
            Me.TextBox19.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox19, Me.Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If Not Me.TextBox19.Tag = 0 Then
                Me.Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox19.Text, EmpCodigo, True)
            End If
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If Me.TextBox21.Text = "" Or Me.TextBox21.Text = "0" Then
            Me.TextBox21.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox21, Me.Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If Not Me.TextBox21.Tag = 0 Then
                Me.Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox21.Text, EmpCodigo, True)
            End If
            Me.cmdGrabar.Enabled = True
        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim lCodCompro As Long

        If Me.TextBox20.Text = "" Or Me.TextBox20.Text = "0" Then
            Me.TextBox20.Text = "0"
        Else
            If Me.TextBox19.Text = "" Or Me.TextBox19.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                Me.TextBox19.Focus()
            Else
                lCodCompro = CLng(Me.TextBox19.Tag)
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox20.Text, EmpCodigo & " AND CODCOMPROBANTE = " & lCodCompro & " ", True)
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    Me.TextBox20.Text = ""
                    Me.TextBox19.Focus()
                Else
                    Me.TextBox20.Tag = existeCompro
                End If
            End If
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        Dim lCodCompro As Long

        If Me.TextBox22.Text = "" Or Me.TextBox22.Text = "0" Then
            Me.TextBox22.Text = "0"
        Else
            If Me.TextBox21.Text = "" Or Me.TextBox21.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                Me.TextBox21.Focus()
            Else
                lCodCompro = CLng(Me.TextBox21.Tag)
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox22.Text, EmpCodigo & " AND CODCOMPROBANTE = " & lCodCompro & " ", True)
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    Me.TextBox22.Text = ""
                    Me.TextBox21.Focus()
                Else
                    Me.TextBox22.Tag = existeCompro
                End If
            End If
        End If

    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If Me.cmdGrabar.Enabled = True Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox17, Me.Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        End If
    End Sub

End Class
End Namespace
