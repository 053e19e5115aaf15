Imports System.Data.SqlClient
Imports Stock.BD
Imports WinPopup
Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Codigo, codcomprobante As Long
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                If TextBox4.Text.Length > 0 Then
                    Dim numeroDocumento As Long
                    numeroDocumento = CLng(Me.TextBox4.Text)
                    Dim fechaactua As String
                    fechaactua = Fecha1.Text
                    Dim tipodocumen As String

                    tipodocumen = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", CStr(TextBox3.Tag), CStr(EmpCodigo))
                    If TextBox3.Text <> "AUC" And TextBox3.Text <> "EX" And TextBox3.Text <> "REVER" And TextBox3.Text <> "TIC" Then

                        If tipodocumen = 1 Then
                            'VALIDACION DE TIMBRADO FECHAVALIDEZ
                            Dim var As String = funcion.Descripcion_Tabla("FECHAVALIDEZ", "PROVEEDORTIMBRADO", "CODPROVEEDOR= " & TextBox2.Tag & " AND NUMTIMBRADO ", Me.TextBox24.Text, CStr(EmpCodigo))
                            If var = "0" Then
                                MsgBox("El numero de timbrado no corresponde a ese Proveedor o no se encuentra en PROVEEDOR TIMBRADO. Favor verificar!")
                                limpiar2()
                                TextBox24.Focus()
                                Exit Sub
                            Else
                                If CDate(var) < CDate(fechaactua) Then
                                    Mensaje("El timbrado ingresado ha expirado.", WinPopup1)
                                    limpiar2()
                                    TextBox24.Focus()
                                    Exit Sub
                                End If
                            End If
                            'VALIDACION DE TIMBRADO NUMEROS
                            Me.TextBox4.SelectionStart = 0
                            Me.TextBox4.SelectionLength = 6
                            Dim cadena As String
                            Dim ubicacion, largo As Integer
                            Dim inicio As Int32
                            cadena = Me.TextBox4.SelectedText
                            If cadena.Trim.Length < 6 Then
                                largo = 6 - cadena.Trim.Length
                                For inicio = 1 To largo
                                    cadena = "0" + cadena
                                Next
                            End If

                            Dim desde, hasta As Long
                            desde = funcion.Validar_Tabla("DESDENUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox2.Tag & " AND NUMTIMBRADO= " & Val(TextBox24.Text) & " AND PUNTOEXPEDICION ", cadena, CStr(EmpCodigo))
                            hasta = funcion.Validar_Tabla("HASTANUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox2.Tag & " AND NUMTIMBRADO= " & Val(TextBox24.Text) & " AND PUNTOEXPEDICION ", cadena, CStr(EmpCodigo))
                            ACTIVO = funcion.Validar_Tabla("ESTADOTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox2.Tag & " AND NUMTIMBRADO", TextBox24.Text, CStr(EmpCodigo))
                            If numeroDocumento < desde Or numeroDocumento > hasta Then
                                Mensaje("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!", WinPopup1)
                                TextBox4.Focus()
                                Exit Sub
                            End If

                            If ACTIVO = 0 Then
                                Mensaje("El timbrado ingresado no se encuentra activo. Favor verificar!", WinPopup1)
                                limpiar2()
                                TextBox24.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                    codcomprobante = CLng(TextBox3.Tag)
                    Dim LotePlan As Long
                    LotePlan = CLng(TextBox2.Tag)

                    If tipodocumen = 1 Then
                        Codigo = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", Me.TextBox4.Text, CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & codcomprobante & " AND CODPROVEEDOR = " & LotePlan & " AND NROTIMBRADO = " & Val(Me.TextBox24.Text))
                    Else
                        Codigo = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", Me.TextBox4.Text, CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & codcomprobante & " AND CODPROVEEDOR = " & LotePlan)
                    End If

                    If Codigo = 0 Then
                        Mensaje("Codigo nuevo", WinPopup1)
                    Else
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = Codigo
                            If Me.cmdGrabar.Enabled = True Then
                                Mensaje("Comprobante ya Existe..!!!", WinPopup1)
                                TextBox4.Focus()
                            Else
                                HabilitarBotones()
                                HabilitarShow()
                                AsignarDataBindsBuscar(TextBox1.Text)
                                CargarDatos = True
                            End If
                        End If
                    End If
                Else
                    Mensaje("Ingrese número de comprobante..!", WinPopup1)
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If

                codcomprobante = CLng(TextBox3.Tag)
                TextBox4.Text = TextBox4.Text.ToUpper
                Dim Cod As Long
                Cod = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", Me.TextBox4.Text, CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & codcomprobante & " ")
                TextBox1.Text = Cod
                If Cod = 0 Then
                    Mensaje("Comprobante no Existe!!!", WinPopup1)
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                End If

            End If
        End If

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(EmpCodigo)), WinPopup1)
        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalCotizacion()
            decimalmoneda()
            MonedaCotizacion()
            PorcentajePredeterminado()
            Dim exentoIVA As Long
            exentoIVA = funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, CStr(EmpCodigo))
            If exentoIVA = 0 Then
                VerificaRetencion()
            Else
                TxtMoneda32.Text = CStr(0)
                TxtMoneda33.Text = CStr(0)
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            Dim con As Boolean = True
            con = funcion.Validar_Tabla_cod_string("NUMRESPONSABLE", "RESPONSABLE", " NUMRESPONSABLE", Me.TextBox7.Text, CStr(EmpCodigo))
            If con = True Then
                Label29.Text = funcion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", Me.TextBox7.Text, CStr(EmpCodigo))
            Else
                Mensaje("Codigo no existe", WinPopup1)
                TextBox7.Text = ""
                Label29.Text = ""
                TextBox7.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        Dim Codigox As Long
        Dim dt As DataTable
        Dim cantidad, cantidad2, f1, multiplicacion As Decimal
        Dim fin, inicio As Integer


        If Me.TextBox9.Text <> "" Then
            Codigox = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CStr(EmpCodigo) & " AND PRODUCTOACTIVO = 1 ")
            If Codigox <> 0 Then
                manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CStr(EmpCodigo) & "AND PRODUCTOACTIVO = 1")
                If EstadoDetalle = 0 Then
                    f1 = 1
                    TxtMoneda3.Text = CStr(f1)
                    TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                End If
                fin = detCompra.Rows.Count()
                For inicio = 1 To fin
                    If EstadoDetalle = 2 And inicio <> Linea Then
                        If detCompra.Rows(inicio - 1).Item("codigo") = TextBox9.Text And manejavenc = 0 Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detCompra.Rows(inicio - 1).Item("codigo") = TextBox9.Text And manejavenc = 0 Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            End If
                        End If
                    End If
                Next
                dt = New DataTable
                TextBox9.Tag = Codigox
                dt.Rows.Clear()
                dt = sentCompras.Productos_Datos(Codigox, EmpCodigo)

                'ESTAS LINEAS SON PARA QUE FUNCIONE PRIMERO AL SELECIONAR EN LA LOGICA DEL MANEJO DE VENCIMIENTOS
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                activotxt.DataBindings.Clear()
                TextBox10.DataBindings.Add(New Binding("Text", dt, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dt, "CODMONEDA"))
                DecimalCotizacionProducto()
                TxtMoneda4.DataBindings.Add(New Binding("Text", dt, "ULTIMOCOSTO"))
                TxtMoneda25.DataBindings.Add(New Binding("Text", dt, "COSTOPP"))
                TxtMoneda27.DataBindings.Add(New Binding("Text", dt, "STOCKACTUAL"))
                TxtMoneda28.DataBindings.Add(New Binding("Text", dt, "COSTOPP"))
                TxtMoneda17.DataBindings.Add(New Binding("Text", dt, "PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", dt, "COHEFICIENTEIVA"))
                TextBox19.DataBindings.Add(New Binding("Tag", dt, "PRODUCTOACTIVO"))
                CodigoLinea.DataBindings.Add(New Binding("Text", dt, "CODLINEA"))

                LimpiarDatabindsMoneda()
                LimpiarDatabinds()

                'updatear precio y costo
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                CotizacionMonedaProducto()
                TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                If TextBox19.Tag = 0 Then
                    Mensaje("Este producto ya está INACTIVO...", WinPopup1)
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If

                codmoneda = CLng(Me.TextBox6.Tag)
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim multimoneda As Decimal
                    Dim ultimo, costopp As Decimal
                    Dim cotizacion, cotiza As Decimal
                    ultimo = CDec(TxtMoneda4.Text)
                    costopp = CDec(TxtMoneda25.Text)
                    cotizacion = CDec(TxtMoneda15.Text)
                    cotiza = CDec(TxtMoneda1.Text)
                    multimoneda = 0
                    Dim costoconver As Decimal
                    costoconver = 0
                    multimoneda = ultimo * cotizacion
                    costoconver = costopp * cotizacion
                    multimoneda = multimoneda / cotiza
                    costoconver = costoconver / cotiza
                    ultimoC = multimoneda
                    costoppUltimo = costoconver
                    TxtMoneda4.Text = multimoneda
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    TxtMoneda25.Text = costoconver
                    TxtMoneda25.TextoSQL(TxtMoneda25.Text)
                End If

                cantidad = CDec(TxtMoneda4.Text)
                cantidad2 = CDec(TxtMoneda17.Text)
                Dim multiplicacion2 As Decimal
                If candecimales > 0 Then
                    multiplicacion2 = Decimal.Add(cantidad, Math.Round(Decimal.Divide(Decimal.Multiply(cantidad, cantidad2), 100), 5))
                Else
                    multiplicacion2 = Decimal.Add(cantidad, Math.Round(Decimal.Divide(Decimal.Multiply(cantidad, cantidad2), 100), candecimales))
                End If

                TxtMoneda4.TextoSQL(CStr(multiplicacion2))
                If Me.cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                    Dim Cantidad_producto As Decimal = CDec(TxtMoneda3.Text)
                    Dim Precio_producto As Decimal = CDec(TxtMoneda4.Text)
                    If CDbl(TxtMoneda17.Text) = 0 Then
                        TxtMoneda5.TextoSQL(CStr(Math.Round(Cantidad_producto * Precio_producto, candecimales)))
                        TxtMoneda6.Text = CStr(0)
                    Else
                        TxtMoneda5.Text = CStr(0)
                        TxtMoneda6.TextoSQL(CStr(Math.Round(Cantidad_producto * Precio_producto, candecimales)))
                    End If
                End If
                If TextBox35.Text = "" Then
                    TextBox35.Text = TextBox8.Text
                    TextBox35.Tag = TextBox8.Tag
                End If
            Else
                agregarNuevoDetalle()
                Mensaje("El codigo de producto no existe", WinPopup1)
                TextBox9.Focus()
            End If

        Else
            agregarNuevoDetalle()
            TextBox11.Focus()
        End If
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox11, Label35, _
                                                           "CODTIPOGASTODET", "TIPOGASTODET", _
                                                           "DESTIPOGASTODET", _
                                                           "ESTADO = 1 AND NUMTIPOGASTODET", _
                                                           CStr(EmpCodigo)), WinPopup1)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox12, Label32, _
                                                          "CODCENTRO", "CENTROCOSTO", _
                                                          "DESCENTRO", _
                                                          "NUMCENTRO", CStr(EmpCodigo)), WinPopup1)
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim lab As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarOrden, TextBox14, lab, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(EmpCodigo)), WinPopup1)
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim lab As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarOrden, Me.TextBox15, lab, "CODORDENCOMPRA", _
                                                      "ORDENCOMPRA WHERE CODPROVEEDOR = " & Val(TextBox2.Tag) & _
                                                      " AND CODCOMPROBANTE = " & Val(TextBox14.Tag) & " AND NUMORDENCOMPRA = " & _
                                                      Val(TextBox15.Text) & " AND CODEMPRESA = " & EmpCodigo & " --", _
                                                      "FECHAORDEN", "NUMORDENCOMPRA", CStr(EmpCodigo)), WinPopup1)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarGasto, Me.TextBox16, Label41, "CODGASTO", _
                                                    "GASTOCOMPRA", "DESGASTO", _
                                                    "NUMGASTO", CStr(EmpCodigo)), WinPopup1)
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarGasto, Me.TextBox17, Label45, "CODMONEDA", _
                                                    "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(EmpCodigo)), WinPopup1)
        If TextBox17.Text = "" Then
            MonedaPredeterminadaGasto()
        Else
            DecimalCotizacion()
            decimalMonedaGasto()
            MonedaCotizacionGasto()
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarPorcentaje, Me.TextBox18, Label48, "CODTIPOCLIENTE", _
                                                    "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", CStr(EmpCodigo)), WinPopup1)
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = CStr(0)
        End If
        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = CStr(0)
        End If

        Dim Cantidad_producto As Decimal = CDec(TxtMoneda3.Text)
        Dim Precio_producto As Decimal = CDec(TxtMoneda4.Text)
        If CDbl(TxtMoneda17.Text) = 0 Then
            TxtMoneda5.TextoSQL(CStr(Math.Round(Cantidad_producto * Precio_producto, candecimales)))
            TxtMoneda6.Text = CStr(0)
        Else
            TxtMoneda5.Text = CStr(0)
            TxtMoneda6.TextoSQL(CStr(Math.Round(Cantidad_producto * Precio_producto, candecimales)))
        End If

    End Sub
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub


End Class
End Namespace
