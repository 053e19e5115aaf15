Option Compare Text

Imports CrystalDecisions.CrystalReports.Engine
Imports FnFE
Imports System.Globalization

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    Private Sub BuscarProductos()
        Dim Precio, cotizacionPrecio As String

        cotizacionPrecio = TxtCotizacion1.Text
        cotizacionPrecio = cotizacionPrecio.Replace(".", "")
        cotizacionPrecio = cotizacionPrecio.Replace(",", ".")
        If cotizacionPrecio = "0" Then
            cotizacionPrecio = "1"
        End If

        If CALCIVA = 0 Then
            Precio = TxtMoneda19.Text
        Else
            Precio = CDec(TxtMoneda22.Text)
        End If
        Precio = Precio.Replace(".", "")
        Precio = Precio.Replace(",", ".")

        Dim valorCotizacion, valorPrecio As Decimal
        If Not Decimal.TryParse(cotizacionPrecio, NumberStyles.Number, CultureInfo.InvariantCulture, valorCotizacion) Then
            Exit Sub
        End If
        If valorCotizacion = 0 Then
            valorCotizacion = 1
        End If
        If Not Decimal.TryParse(Precio, NumberStyles.Number, CultureInfo.InvariantCulture, valorPrecio) Then
            Exit Sub
        End If
        cotizacionPrecio = valorCotizacion.ToString(CultureInfo.InvariantCulture)
        Precio = valorPrecio.ToString(CultureInfo.InvariantCulture)
        Dim fechaVenta As String = TxtFechaVenta.Text.Trim().Replace("'", "''")

        Dim Anticipo As Integer = 0
        If VentaAnticipo = True And VentaConAnticipo = 0 Then
            Anticipo = 1
        End If
        Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoprecio & "'
 AND ISNULL(P.PRODUCTOANTICIPO,0)= " & Anticipo & " AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TxtMonedaPrincipal.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaVenta & "' AS DATETIME))/" & cotizacionPrecio & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaVenta & "' AS DATETIME))/" & cotizacionPrecio & " * " & Precio & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & Precio & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(LblMonedaPrincipal.Text.Trim, VbStrConv.ProperCase) & "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TxtProducto.Text = Campo_numero_tablas
            TxtProductoDescripcion.Text = Campo_descripcion_tablas
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown, TxtProducto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtDetalleGravada.Focus()
            Case Keys.Down
                TxtCantidad.Focus()
        End Select

        If e.Alt = True And e.KeyValue = 80 Then
            LinkLabel1_LinkClicked(Nothing, Nothing)
        End If
    End Sub


    'keycodes en visual basic
    '13=Enter, 38= Up, 40=Down
    '37= left, 39=Rigth
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress, TxtProductoDescripcion.KeyPress
        Dim cod As Int16
        cod = Asc(e.KeyChar)
        If cod = 13 Then
            TxtCantidad.Focus()
        End If
        If cod = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown, TxtProductoDescripcion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtProducto.Focus()
            Case Keys.Down
                TxtCantidad.Focus()
        End Select
    End Sub
    Private Sub Txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress, TxtCantidad.KeyPress
        Dim cod As Int16
        cod = Asc(e.KeyChar)
        If cod = 13 Then
            If Me.Tag <= 2 Then
                AgregarDetalle()
            Else
                TxtProductoPrecio.Focus()
            End If
        End If
        If cod = 0 Then e.Handled = True
    End Sub
    Private Sub Txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown, TxtCantidad.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtProducto.Focus()
            Case Keys.Down
                TxtProductoPrecio.Focus()
        End Select
    End Sub
    Private Sub Txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress, TxtProductoPrecio.KeyPress
        Dim cod As Int16
        cod = Asc(e.KeyChar)
        If cod = 13 Then
            If VentaAnticipo = True Then
                TxtObservacion.Text = "Presupuestos:" + TxtPresupuesto.Text.Trim
                TxtObservacion.Focus()
            Else
                TxtFocus.Text = "linea"
                TxtFocus.Focus()
            End If
        End If
        If cod = 0 Then e.Handled = True
    End Sub
    Private Sub Txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown, TxtProductoPrecio.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtCantidad.Focus()
            Case Keys.Down
                TxtDetalleExenta.Focus()
        End Select
    End Sub
    Private Sub Txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress, TxtDetalleExenta.KeyPress
        Dim cod As Int16
        cod = Asc(e.KeyChar)
        If cod = 13 Then
            TxtDetalleGravada.Focus()
        End If
        If cod = 0 Then e.Handled = True

    End Sub
    Private Sub Txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress, TxtDetalleGravada.KeyPress
        Dim cod As Int16
        cod = Asc(e.KeyChar)
        If cod = 13 Then
            If VentaAnticipo = True Then
                TxtObservacion.Focus()
            Else
                TxtFocus.Text = "linea"
                TxtFocus.Focus()
            End If
        End If
        If cod = 0 Then e.Handled = True
    End Sub
    Private Sub Txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown, TxtDetalleGravada.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtDetalleExenta.Focus()
            Case Keys.Down
                TxtObservacion.Focus()
        End Select
    End Sub
    Private Sub TxtCliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCliente.Validated

        Dim intCantCaracteres As Integer
        Dim kCaracter As String
        Dim cadenaBuscada As String = "-"
        Dim i As Integer

        If CmdGrabar.Enabled = True Then
            If CmdGrabar.Text = "&Grabar" Then
                TxtCliente.Text = TxtCliente.Text.ToUpper()

                LblCliente.Text = ""
                If TxtCliente.Text <> "" And TxtCliente.Text.Trim <> "1" Then
                    TxtCliente.Tag = sentfuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo)
                    If TxtCliente.Tag = 0 Then
                        CargarCliente(0)
                        Exit Sub
                    End If
                    If sentfuncion.Validar_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo) = 0 Then
                        LblCliente.Text = sentfuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo)
                        If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo) = 1 Then
                            Label35.Visible = True
                            Label35.BringToFront()
                        Else
                            Label35.Visible = False
                            Label35.SendToBack()
                        End If

                        LimiteCredito = sentfuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo)
                        diasVencimiento = sentfuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo)
                        TxtDirEnvio.Text = sentfuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo)

                        Dim ChqRechazado As String = sentfuncion.ChequeRechazado(TxtCliente.Text, EmpCodigo)
                        If ChqRechazado <> 0 Then
                            Mensajecheque()
                            If sino = "NO" Or sino = "" Then
                                TxtCliente.Text = ""
                                TxtCliente.Focus()
                                Exit Sub
                            End If
                        End If

                        Dim ChqNodepositado As String = sentfuncion.ChequeNodepositado(TxtCliente.Text, EmpCodigo)
                        If ChqNodepositado <> 0 Then
                            MensajechequeND()
                            If sino = "NO" Or sino = "" Then
                                TxtCliente.Text = ""
                                TxtCliente.Focus()
                                Exit Sub
                            End If
                        End If
                        'cargar ruc y cedula (validar RUC Paraguayo)

                        If TxtCliente.Text.Trim() <> "99999" Then
                            ruc = ""
                            cedula = ""
                            ruc = sentfuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                            cedula = sentfuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                            If cedula.Trim <> "" Then
                                If sentfuncion.Descripcion_Tabla("CODIDENTIFICACION", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo) <> 16 Then ' 16 codidentificaion para codcliente 99999
                                    'si hay cedula
                                    If cedula.Length > 20 Then
                                        MsgBox("La cantidad de digitos ingresados supera al limite")
                                        TxtCliente.Focus()
                                        Exit Sub
                                    Else
                                        'verifico que no sea numero
                                        If Not IsNumeric(cedula) Then
                                            MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                            TxtCliente.Focus()
                                            Exit Sub
                                        End If

                                    End If
                                    'controlo que no haya Guión en la cedula
                                    intCantCaracteres = cedula.Trim.Length
                                    For i = 0 To intCantCaracteres - 1
                                        kCaracter = cedula.Substring(i, 1)
                                        If InStr(cadenaBuscada, kCaracter, CompareMethod.Text) <> 0 Then
                                            'si el caracter esta presente sale del ciclo
                                            MsgBox("No debe ingresar guión(-)")
                                            TxtCliente.Focus()
                                            Exit Sub
                                        End If
                                    Next
                                End If
                            End If
                            If ruc = "" And cedula = "" Or ruc = "0" Or cedula = "0" Then
                                Mensaje("No puede facturar con este Cliente")
                                TxtCliente.Focus()
                                Exit Sub
                            End If
                            If ruc <> "" Then
                                Dim CodCliente As String
                                Dim ultimoDV As String
                                Dim dvRUC As String
                                If (ruc.LastIndexOf("-") + 1) > 0 Then
                                    CodCliente = ruc.Substring(0, ruc.LastIndexOf("-"))
                                    If (ruc.LastIndexOf("-") + 1) < Len(ruc.Trim) Then
                                        dvRUC = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)

                                        ultimoDV = sentfuncion.getDV(CodCliente)
                                        If ultimoDV <> dvRUC Then
                                            MsgBox("El digito verificador ingresado en el Ruc es incorrecto No se puede facturar")
                                            TxtCliente.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    MsgBox("El formato ingresado es incorrecto")
                                    TxtCliente.Focus()
                                    Exit Sub
                                End If

                                'si hay ruc paraguayo
                                'validar digito verificador
                                intCantCaracteres = ruc.Trim.Length
                                For i = 0 To intCantCaracteres - 1

                                    kCaracter = ruc.Substring(i, 1)
                                Next
                                If InStr(cadenaBuscada, kCaracter, CompareMethod.Text) <> 0 Then
                                    'si el caracter esta presente sale del ciclo
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TxtCliente.Focus()
                                    Exit Sub
                                End If
                            End If

                        End If
                        TxtVendedor.Text = ""
                        LblVendedor.Text = ""
                        TxtVendedor.Tag = sentfuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo)
                        Dim estadovendedor As Integer = 0
                        estadovendedor = sentfuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TxtVendedor.Tag, EmpCodigo)
                        If estadovendedor = 1 Then
                            Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                            MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                            CargarCliente(1)
                            Exit Sub
                        End If
                        Dim codRubroCliente As Integer = 0
                        codRubroCliente = sentfuncion.Validar_Tabla("CODRUBROCLIENTE", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo)
                        If codRubroCliente = 0 Then
                            MsgBox("Debe Asignar un Segmento para continuar con la venta")
                            CargarCliente(1)
                            Exit Sub
                        End If
                        Principal.sentFunction.ActualizaIRP(CInt(TxtCliente.Tag), EmpCodigo)  'Actualiza IRP_Total por cliente
                        If ModalidadPago = 1 Then
                            'si la modalidad de pago es contado verifico la dir y el tel del cliente
                            dirCliente = ""
                            telCliente = ""
                            dirCliente = sentfuncion.Descripcion_Tabla("DIRECCION", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                            telCliente = sentfuncion.Descripcion_Tabla("TELEFONO", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                            If dirCliente = "" Or telCliente = "" Then
                                If dirCliente = "" And telCliente = "" Then
                                    MsgBox("Solicite al Cliente los datos de Dirección y Teléfono")
                                Else
                                    If dirCliente = "" Then
                                        MsgBox("Solicite al Cliente los datos de Dirección")
                                    End If
                                    If telCliente = "" Then
                                        MsgBox("Solicite al Cliente los datos de Telefono")
                                    End If
                                End If
                                CargarCliente(1)
                            End If
                        End If

                        TxtVendedor.Text = sentfuncion.Validar_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TxtVendedor.Tag, EmpCodigo)

                        If TxtVendedor.Text = "70" And ModalidadPago = 1 Then
                            Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
                            Nuevo()
                            Exit Sub
                        Else
                            If TxtVendedor.Tag = 0 Then
                                Mensaje("Codigo de vendedor no existe...Verifique!!!")
                                TxtVendedor.Focus()
                            Else
                                TxtVendedor.Text = sentfuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TxtVendedor.Tag, EmpCodigo)
                                LblVendedor.Text = sentfuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TxtVendedor.Text, EmpCodigo)
                            End If
                        End If


                        minimafecha = ""
                        Saldocliente()
                        If ModalidadPago = 1 Then
                            If minimafecha <> "" Then
                                Dim diferencia As Long

                                diferencia = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TxtFechaVenta.Text))
                                If diferencia > VencimientoFactura Then

                                    Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                                End If
                            End If
                        End If
                        'obtengo Email del cliente 
                        Dim mail As String
                        mail = sentfuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                        If mail = "" Or mail = "NULL" Then
                            MessageBox.Show("Cliente no tiene correo asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        'obtengo Ciudad del cliente 
                        Dim CiudadCliente As String
                        CiudadCliente = sentfuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                        If CiudadCliente = "0" Or CiudadCliente = "NULL" Then
                            MessageBox.Show("Verificar ciudad del cliente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        Dim ws As New FacturacionElectronica.Ws
                        ws._consultaruc(TxtCliente, CmdGrabar, WinPopup1, Principal.sentFunction.GetTimeoutConsultaRUC(CInt(EmpCodigo)))
                    Else
                        Mensaje("Cliente Inactivo Consulte al Aministrador!!!")
                        TxtCliente.Focus()
                    End If

                Else
                    Mensaje("Debe cargar un Cliente")
                    TxtCliente.Focus()
                End If
            End If
        End If
    End Sub

End Class
End Namespace
