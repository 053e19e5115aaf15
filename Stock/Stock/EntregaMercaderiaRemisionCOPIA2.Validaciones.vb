Option Strict Off
Option Explicit On

Imports Funcion.Funciones
Imports System.data.SqlClient
Imports Reportes

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated


        If cmdGrabar.Enabled = True Then
            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Dim CantFactur As Boolean = True
            Dim POS As Long = 0
            Dim POS2 As Long = 0
            Dim ENTREGAAUX As String
            Dim codigoaux As Long
            Dim estadoventa As Long = 0

            codigoaux = TextBox3.Tag

            'COD VENTAS

            If venta = 1 Then
                TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODCOMPROBANTE = " & codigoaux & "AND NUMVENTA", TextBox4.Text, EmpCodigo, True)
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codigoaux & "  ", True)
                TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codigoaux & " ", True)
                'COD TRANSF
            ElseIf transf = 1 Then
                existeCompro = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codigoaux & "  ", True)
                TextBox1.Text = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codigoaux & " ", True)
            End If

            If venta = 1 Then
                dr = sentEntregaMercaderia.drDetalleRemision2(Val(TextBox1.Text), presu)
            ElseIf transf = 1 Then
                dr = sentEntregaMercaderiaManualDE.drDetalleRemisionTransf(Val(TextBox1.Text), venta)
            End If
            If venta = 1 Then
                estadoventa = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True)
                If estadoventa = 1 Then
                    Mensaje("Este comprobante ya fue facturado, no se puede entregar")
                    If dr IsNot Nothing Then dr.Close()

                    TextBox4.Text = ""
                    TextBox4.Focus()
                    Exit Sub
                End If
            Else
                estadoventa = sentFuncion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", existeCompro, EmpCodigo, True)
                If estadoventa = 0 Then
                    Mensaje("Este comprobante uya no existe dentro de las TRANSFERENCIAS")
                    If dr IsNot Nothing Then dr.Close()

                    TextBox4.Text = ""
                    TextBox4.Focus()
                    Exit Sub
                End If
            End If

            If venta = 1 Then
                If dr.HasRows Then
                    While dr.Read
                        If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                            POS = POS + 1
                        Else
                            POS2 = POS2 + 1
                            CantFactur = False
                        End If
                    End While
                    dr.Close()
                Else
                    CantFactur = False
                End If
            ElseIf transf = 1 Then
                If dr.HasRows Then
                    While dr.Read
                        If dr("CANTIDADTRANFERENCIA") = dr("CANTIDADENTREGA") Then
                            POS = POS + 1
                        Else
                            POS2 = POS2 + 1
                            CantFactur = False
                        End If
                    End While
                    dr.Close()
                Else
                    CantFactur = False
                End If

            End If
            'CHEQUEA QUE SE HAYA CARGADO 
            '' ''Sino hay registros en DETALLE es decir que no fu'' ''e creado el comprobante. AUXILIAR
            If existeCompro = 0 Then
                Mensaje("Comprobante  no Existe, VERIFIQUE LA FECHA DEL MISMO ")

                TextBox5.Focus()
            Else
                Dim ENTREGARem As Integer
                'se fija si en REMISION existe el codigo del comprobante VENTA
                If venta = 1 Then
                    ENTREGARem = sentFuncion.Validar_Tabla("CODVENTA", "REMISION", "CODVENTA", existeCompro, EmpCodigo, True)
                ElseIf transf = 1 Then
                    ENTREGARem = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "REMISION", "CODTRANSFERENCIA", existeCompro, EmpCodigo, True)
                End If
                'Se chequea si el comprobante ya fue entregado en TOT o PARC
                If CantFactur = False Then
                    ENTREGAAUX = TextBox1.Text
                    If venta = 1 Then
                        CargarDatosComprobante(ENTREGAAUX)
                    ElseIf transf = 1 Then
                        CargarDatosComprobantetranf(ENTREGAAUX)
                    End If
                    DeshabilitarBotones()
                    TextBox6.Focus()
                Else
                    Mensaje("Este comprobante ya fue entregado en su totalidad")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    Exit Sub
                End If
            End If

            If transf = 1 Then
                Label1.Text = "Sucursal Destino"
                Label28.Visible = False
                TextBox7.Visible = False



            Else
                Label1.Text = "Cliente"
                Label28.Visible = True
                TextBox7.Visible = True
            End If
        End If

    End Sub
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Dim CantFactur As Boolean = True
            Dim POS As Long = 0
            Dim POS2 As Long = 0
            Dim ENTREGAAUX As String
            Dim codigoaux As Long
            Dim estadoventa As Long = 0

            codigoaux = TextBox3.Tag
            If venta = 1 Then
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codigoaux & "  ", True)
                TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codigoaux & " ", True)
            ElseIf transf = 1 Then
                existeCompro = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codigoaux & "  ", True)
                TextBox1.Text = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codigoaux & " ", True)
            End If

            If venta = 1 Then
                dr = sentEntregaMercaderia.drDetalleRemision2(Val(TextBox1.Text), presu)
            ElseIf transf = 1 Then
                dr = sentEntregaMercaderiaManualDE.drDetalleRemisionTransf(Val(TextBox1.Text), transf)
            End If
            If venta = 1 Then
                estadoventa = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True)
                If estadoventa = 1 Then
                    Mensaje("Este comprobante se encuentra anulado, no se puede entregar")
                    If dr IsNot Nothing Then dr.Close()
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    Exit Sub
                End If
            ElseIf transf = 1 Then
                'COMPRUEBA QUE COMPROB NO SEA ANULADO
                estadoventa = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", existeCompro, EmpCodigo, True)
                If estadoventa = 0 Then
                    Mensaje("Este comprobante se encuentra anulado, no se puede entregar")
                    If dr IsNot Nothing Then dr.Close()
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    Exit Sub
                End If
            End If


            If venta = 1 Then
                If dr.HasRows Then
                    While dr.Read
                        If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                            POS = POS + 1
                        Else
                            POS2 = POS2 + 1
                            CantFactur = False
                        End If
                    End While
                    dr.Close()
                Else
                    CantFactur = False
                End If
            ElseIf transf = 1 Then
                If dr.HasRows Then
                    While dr.Read
                        If dr("CANTIDADTRANFERENCIA") = dr("CANTIDADENTREGA") Then
                            POS = POS + 1
                        Else
                            POS2 = POS2 + 1
                            CantFactur = False
                        End If
                    End While
                    dr.Close()
                Else
                    CantFactur = False
                End If
            End If

            Dim ENTREGARem As Integer

            'se fija si en REMISION existe el codigo del comprobante VENTA
            If venta = 1 Then
                ENTREGARem = sentFuncion.Validar_Tabla("CODVENTA", "REMISION", "CODVENTA", existeCompro, EmpCodigo, True)
            ElseIf transf = 1 Then
                ENTREGARem = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "REMISION", "CODTRANSFERENCIA", existeCompro, EmpCodigo, True)
            End If


            'Se chequea si el comprobante ya fue entregado en TOT o PARC
            If CantFactur = False Then
                ENTREGAAUX = TextBox1.Text
                If venta = 1 Then
                    CargarDatosComprobante(ENTREGAAUX)
                ElseIf transf = 1 Then
                    CargarDatosComprobantetranf(ENTREGAAUX)
                End If
                DeshabilitarBotones()
                TextBox4.Enabled = False
                TextBox3.Enabled = False
                TextBox5.Enabled = False
                TextBox6.Focus()
            Else
                Mensaje("Ese comprabante ya fue entregado en su totalidad")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub

            End If
            If transf = 1 Then
                Label1.Text = "Sucursal Destino:"
                Label28.Visible = False
                TextBox7.Visible = False

            End If
        End If
    End Sub
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs)
        If TextBox9.Text <> "" Then
            EstadoDetalle = 2
            Dim x As Integer

            Dim band As Integer = 0
            For x = 1 To detEntrega.Rows.Count
                If detEntrega.Rows(x - 1).Item("codigo") = TextBox9.Text Then
                    band = 1
                    Linea = x
                    Exit For
                End If
            Next
            If band = 0 Then
                Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
                Exit Sub
            End If
            CargarLinea()
        End If
    End Sub
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs)
        If TextBox8.Text <> "" Then
            existeCompro = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text, EmpCodigo, True)
            If existeCompro = 0 Then
                Mensaje("Sucursal no existe")
                TextBox8.Text = ""
                TextBox8.Focus()
            End If
            detEntrega.Rows(Linea - 1).Item("Sucursal") = TextBox8.Text
        End If
    End Sub
    Private Sub TextBox14_Validated(sender As Object, e As EventArgs) Handles TextBox14.Validated
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then TextBox14.Text = "0" : Exit Sub
        Dim strcad As String

        cmdGrabar.Enabled = 1
        strcad = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo)
        Mensaje(strcad)
        cmdGrabar.Enabled = 0
    End Sub
    Private Sub TextBox15_Validated(sender As Object, e As EventArgs)
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then TextBox15.Text = "0" : Exit Sub
        Dim strcad As String

        cmdGrabar.Enabled = 1
        strcad = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo)
        Mensaje(strcad)
        cmdGrabar.Enabled = 0
    End Sub
    Private Sub TextBox16_Validated(sender As Object, e As EventArgs)
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then TextBox16.Text = "0" : Exit Sub
        Dim strcad As String

        cmdGrabar.Enabled = 1

        strcad = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo)
        Mensaje(strcad)
        cmdGrabar.Enabled = 0
    End Sub
    Private Sub TextBox18_Validated(sender As Object, e As EventArgs)
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then TextBox18.Text = "0" : Exit Sub
        Dim strcad As String

        cmdGrabar.Enabled = 1
        strcad = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo)
        Mensaje(strcad)
        cmdGrabar.Enabled = 0

    End Sub
    Private Sub TextBox19_Validated(sender As Object, e As EventArgs)
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then TextBox19.Text = "0" : Exit Sub
        Dim strcad As String

        cmdGrabar.Enabled = 1
        strcad = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
        Mensaje(strcad)
        If Not TextBox19.Tag = 0 Then Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, EmpCodigo, True)
        cmdGrabar.Enabled = 0

    End Sub
    Private Sub TextBox21_Validated(sender As Object, e As EventArgs)
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then TextBox21.Text = "0" : Exit Sub
        Dim strcad As String

        cmdGrabar.Enabled = 1
        strcad = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
        Mensaje(strcad)
        If Not TextBox21.Tag = 0 Then Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, EmpCodigo, True)
        cmdGrabar.Enabled = 0
    End Sub
    Private Sub TextBox20_Validated(sender As Object, e As EventArgs)
        If TextBox20.Text = "" Or TextBox20.Text = "0" Then TextBox20.Text = "0" : Exit Sub

        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            Mensaje("Debe ingresar el numero de Comprobante")
            TextBox19.Focus()
        Else
            Dim codigoAuxiliar As Long

            codigoAuxiliar = TextBox19.Tag
            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codigoAuxiliar & " ", True)
            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox20.Text = ""
                TextBox19.Focus()
            Else
                TextBox20.Tag = existeCompro
            End If

        End If
    End Sub
    Private Sub TextBox22_Validated(sender As Object, e As EventArgs)
        If TextBox22.Text = "" Or TextBox22.Text = "0" Then TextBox22.Text = "0" : Exit Sub

        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            Mensaje("Debe ingresar el numero de Comprobante")
            TextBox21.Focus()
        Else
            Dim codigoAuxiliar As Long

            codigoAuxiliar = TextBox21.Tag
            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codigoAuxiliar & " ", True)
            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox22.Text = ""
                TextBox21.Focus()
            Else

                TextBox22.Tag = existeCompro
            End If

        End If
    End Sub
    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, EmpCodigo, True)
            End If
        End If
    End Sub


    Private Sub TextBox29_Validated(sender As Object, e As EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            If Not TextBox29.Tag = 0 Then
                If sentFuncion.Validar_NumCodigo("NUMREMISION", "REMISION", "NUMREMISION = '" & TextBox29.Text.Trim.Replace("'", "''") & "'  AND FECHAENTREGA = '" & TextBox30.Text.Replace("'", "''") & "' and CODSUCURSAL = " & SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                    Mensaje("El número de Remisión generado ya existe")
                    Exit Sub
                Else
                    TextBox30.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox30_Validated(sender As Object, e As EventArgs) Handles TextBox30.Validated
        TextBox31.Text = TextBox30.Text
        If RTrim(TextBox30.Text) = "" Then
            Mensaje("Ingrese la Fecha de Remisión")
            TextBox30.Focus()
            Exit Sub
        End If

        If cmdGrabar.Enabled = True Then
            If Not TextBox29.Tag = 0 Then
                If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = '" & TextBox29.Text.Trim.Replace("'", "''") & "'  AND FECHAENTREGA = '" & TextBox30.Text.Replace("'", "''") & "' and CODSUCURSAL = " & SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                    Mensaje("El número de Remisión generado ya existe")
                    TextBox29.Focus()
                    Exit Sub
                Else

                    TextBox31.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox31_Validated(sender As Object, e As EventArgs) Handles TextBox31.Validated
        If RTrim(TextBox31.Text) = "" Then
            TextBox31.Text = TextBox30.Text
        End If

    End Sub

    Private Sub TextBox32_Validated(sender As Object, e As EventArgs) Handles TextBox32.Validated

        TextBox32.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, EmpCodigo, True)
        If TextBox32.Tag = 0 Then
            Mensaje("Vehículo inexistente..verifique!!!")
            TextBox32.Text = ""
            Label53.Text = ""
            TextBox32.Focus()
        Else
            Label53.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", TextBox32.Tag, EmpCodigo, True)
            TextBox33.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, EmpCodigo, True)
            TextBox33.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox33.Tag, EmpCodigo, True)
            Label54.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox33.Tag, EmpCodigo, True)
        End If

    End Sub

    Private Sub TextBox33_Validated(sender As Object, e As EventArgs) Handles TextBox33.Validated
        TextBox33.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox33.Text, EmpCodigo, True)
        If TextBox33.Tag = 0 Then
            Mensaje("Chofer inexistente..verifique!!!")
            TextBox33.Text = ""
            Label54.Text = ""
            TextBox33.Focus()
            Exit Sub
        Else
            Label54.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox33.Tag, EmpCodigo, True)

        End If
        If TextBox33.Text = "" Then
            Mensaje("Debe ingresar el Chofer")
            TextBox40.Focus()
            Exit Sub
        End If
    End Sub
End Class
End Namespace
