Imports FnFE
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class TintometricoJalralia
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Comprobante As String
        Dim impresora As String
        Comprobante = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", TextBox2.Tag, EmpCodigo)
        Dim consulta_detpc As String = "SELECT impresora3 from detpc where codcomprobante = " & Comprobante & " And IP = '" & IpMaquina & "' "
        impresora = sentFuncion.ExecuteScalar(consulta_detpc)
        If impresora = "" Then
            MsgBox("No se ha encontrado la impresora 3.." & vbNewLine &
            "Comprobante = " & Comprobante & vbNewLine &
            "Maquina = " & IpMaquina & vbNewLine &
            "Venta = " & TextBox2.Text & " - " & TextBox2.Tag & vbNewLine &
            impresora & "")
        Else
            Mensaje("Impresora " & impresora & " encontrada ")
        End If
        Try
            Impfactura(impresora)
        Catch ex As Exception
            Dim detalleError As String = ex.ToString
            Mensaje("Verificar impresora 3  " & detalleError & " ")
        End Try
        Nuevo()
    End Sub

    Private Sub TextBox27_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox27.TextChanged

    End Sub

    Private Sub cmdRemision_Click(sender As System.Object, e As System.EventArgs) Handles cmdRemision.Click
        Dim mostrarCantidad As Boolean = True
        Dim cantItems As Long = 0
        Dim cantItemsDif As Long = 0
        dr = sentVentas.drDetalleRemision2(TextBox2.Tag, 0)
        If dr.HasRows Then
            While dr.Read = True
                If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                    cantItems = cantItems + 1
                Else
                    cantItemsDif = cantItemsDif + 1
                    mostrarCantidad = False
                End If
            End While
            dr.Close()
        Else
            dr.Close()
            mostrarCantidad = False

        End If
        If Not mostrarCantidad Then
            Remision()

        Else
            Mensaje("Este comprobante ya fue entregado en su totalidad")
        End If
    End Sub

    Private Sub TextBox27_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox27.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox27.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Ruta")
                Exit Sub
            Else
                If detVentas.Rows.Count <> 0 Then
                    Mensaje("No puede modificar  una vez cargado el detalle")
                    TextBox27.Text = "001"
                End If
            End If
            Label52.Text = ""
            TextBox27.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox27.Text, EmpCodigo, "")
            If TextBox27.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim codigoVend As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox27.Text, EmpCodigo)
                Label52.Text = codigoVend
            End If
        End If
    End Sub

    Private Sub TextBox27_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox27.Tag = MdBuscador.Campo_clave_tablas
                TextBox27.Text = MdBuscador.Campo_numero_tablas
                Label52.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox28_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox28.TextChanged

    End Sub

    Private Sub TextBox28_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Tipo Forma de Cobro", "CAJA = 1 And CODFORCOBRO In (1, 3, 2, 7, 9, 10) /* CODFORCOBRO Not In (4,5,6,8)*/ And CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox28.Tag = MdBuscador.Campo_clave_tablas
                    Label56.Text = MdBuscador.Campo_descripcion_tablas
                    TextBox28.Text = MdBuscador.Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox28_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox28.Validated
        If cmdGrabar.Enabled = True Then
            If Me.RadioButton1.Checked Or Me.TextBox16.Text = "001" Then
                If TextBox28.Text.Trim = "" Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox28, Label56, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 And NUMFORCOBRO", EmpCodigo))
            Dim retornoVal As Short
            If TextBox28.Text = "CHE" Then
                retornoVal = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo, "")
                If retornoVal <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            ElseIf TextBox28.Text = "DIFER" Then
                retornoVal = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo, "")
                If retornoVal <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            ElseIf TextBox28.Text = "ECHE" Then
                retornoVal = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo, "")
                If retornoVal <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If
            bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo, "")
            If bloqueado = 1 Then
                If TextBox28.Text <> "CHE" Then
                    If TextBox28.Text <> "EFE" Then
                        If TextBox28.Text <> "ECHE" Then
                            MsgBox("Este cliente solo puede pagar con Efectivo o cheque al dia", MsgBoxStyle.Information, "Cliente bloqueado")
                            TextBox28.Text = ""
                            TextBox28.Tag = 0
                            Label56.Text = ""
                            TextBox28.Focus()
                        Else
                        End If
                    Else
                    End If
                Else
                End If

            Else
            End If
        Else
        End If

    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub cmdImpBorrador_Click(sender As System.Object, e As System.EventArgs) Handles cmdImpBorrador.Click
        BuscarHistorial()
    End Sub

    Sub BuscarHistorial()
        If Not TextBox2.Tag = 0 Then
            MdBuscador.Buscar_Tabla_OrderBy("CLIENTES C INNER JOIN VENTAS VD On VD.CODCLIENTE = C.CODCLIENTE " &
                                            "INNER JOIN VENTASDETALLE V On VD.CODVENTA = V.CODVENTA " &
                                            "INNER JOIN PRODUCTOS P On V.CODPRODUCTO = P.CODPRODUCTO " &
                                            "INNER JOIN IVA I On I.CODIVA = P.CODIVA " &
                                            "INNER JOIN TINTOMETRICO T On V.CODVENTA = T.CODVENTA " &
                                            "LEFT OUTER JOIN BASE B On T.CODBASE = B.CODBASE  " &
                                            "LEFT OUTER JOIN LINEA L On T.CODLINEA = L.CODLINEA " &
                                            "LEFT OUTER JOIN UNIDADMEDIDA U On T.CODUNIDADMEDIDA = U.CODMEDIDA",
                                            "MAX((ISNULL((RTRIM(P.DESPRODUCTO)),'')+" & "' CODIGO:'" & "+convert(varchar(50), (RTRIM(T.CODIGOCOLOR)))" & "+' BASE:'" & "+convert(varchar(50),(RTRIM(B.DESBASE)))" & "+' MARCA:'" & "+convert(varchar(50),(RTRIM(L.DESLINEA)))" & "+' MEDIDA: '" & "+convert(varchar(50), (RTRIM(U.DESMEDIDA)))))",
                                            "V.CODVENTA", "CONVERT(VARCHAR(10),VD.FECHAVENTA,103)", "Ver Historial del Cliente",
                                            "VD.ESTADO <> 5 AND VD.CODCLIENTE= " & TextBox4.Tag & "  AND VD.CODEMPRESA = ",
                                            "V.CODVENTA,V.CODPRODUCTO,VD.FECHAVENTA", "CAST(VD.FECHAVENTA AS DATE) DESC", "",
                                            "MAX(RTRIM(P.CODIGOBARRA))", "Codigo",
                                            "STR(MAX(V.CANTIDADVENTA))", "Cantidad",
                                            "CASE WHEN MAX(V.[DESC])<>0 THEN STR(MAX(V.PRECIOVENTABRUTO)*MAX(V.[DESC])) ELSE STR(MAX(V.PRECIOVENTABRUTO)) END", "Precio",
                                            "(MAX(VD.NUMVENTA))", "Nro. Factura")
        End If
    End Sub


    Private Sub TextBox29_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox29.TextChanged

    End Sub

    Private Sub TextBox29_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyUp

    End Sub

    Private Sub TextBox29_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox3.Focus()
            Case Keys.Up
                TextBox19.Focus()

        End Select
    End Sub

    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
    Private Sub TextBox29_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Marcas", " TINTOMETRICO=1 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox29.Tag = MdBuscador.Campo_clave_tablas
                TextBox29.Text = MdBuscador.Campo_numero_tablas
                Label57.Text = funcion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox29.Validated
        TextBox29.Text = TextBox29.Text.ToUpper

        If Not TextBox29.Text = "" Then
            TextBox29.Tag = sentFuncion.Validar_Tabla_Where("CODLINEA", "LINEA", "NUMLINEA", TextBox29.Text, EmpCodigo, "AND TINTOMETRICO=1", "")
            If TextBox29.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Label57.Text = ""
            Else
                TextBox29.Tag = sentFuncion.Validar_Tabla_Where("CODLINEA", "LINEA", "NUMLINEA", TextBox29.Text, EmpCodigo, "AND TINTOMETRICO=1", "")
                TextBox29.Text = funcion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", TextBox29.Tag, EmpCodigo)
                Label57.Text = funcion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", TextBox29.Tag, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TxtMoneda7_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMoneda7.TextChanged

    End Sub

    Private Sub TxtMoneda2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox15_GotFocus(sender As System.Object, e As System.EventArgs) Handles TextBox15.GotFocus

    End Sub

    Private Sub TextBox4_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

    End Sub

    Private Sub EnviarVentaElectronica(ByVal codventa As Long)
        Dim codcomprobante As Short = TextBox13.Tag
        Dim ventaElectronica As Short = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, EmpCodigo, "")
        If ventaElectronica = 1 Then
            Dim enviarLote As Boolean = sentFuncion.Validar_Tabla("EnvioDEPorLote", "Sucursal", "CodSucursal", SucCodigo, EmpCodigo, "") = 1
            If enviarLote Then
                Dim de As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.VentaDE(EmpCodigo)
                Mensaje("Se esta iniciando el envio a la SET de este DE")
                Dim timbrado As String = TextBox2.Text.Trim.Substring(0, 3)
                Dim dt As DataTable = FnFE.FuncionFE.makeDataTable("CODVENTA")
                dt.Rows.Add(codventa)
                Dim de_ As New Task(Sub() de.ProcesarDocumentoElectronicoAsincrono(dt, timbrado, TextBox13.Tag, CType(0, FacturacionElectronica.Ws.TipoProcesado), True))
                de_.Start()

            End If
        End If
    End Sub
    Public Sub ImprimirComprobante2(ByVal codventa As Long)
        Dim ImpSal As impFacturaTintoFE = Nothing
        Try
            Dim Sist As New Funcion.Sistema
            Dim sentInf As New SentInformes.Informes
            Dim forCobro As Integer = sentFuncion.ExecuteScalar("SELECT MODALIDADPAGO FROM VENTAS WHERE CODVENTA = '" & codventa & "'")
            Dim i As Integer = 1
            Do
                Dim Origen_ As String = Sist.AppPath(False)
                Dim Pos As String = Origen_.Substring(Origen_.Length - 3, 3)
                If Pos = "bin" Then
                    Origen_ = Origen_.Substring(0, Origen_.Length - 4)
                End If

                ImpSal = New impFacturaTintoFE
                Dim impresora1 As String = " "
                Dim impresora2 As String = ""
                Dim impresora3 As String = ""
                Dim cod_comprob_pc As Integer = sentFuncion.ExecuteScalar("SELECT MAX(TC.CODCOMPROBANTE) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 ")
                Origen_ = Origen_ & "\DsBalance.xsd"
                Mensaje("Direccion " & Origen_ & " encontrada... ")
                ImpSal.DataSourceConnections.Clear()
                If forCobro = 1 Then
                    impresora1 = sentFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "[IP] = '" & IpMaquina & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE", cod_comprob_pc, EmpCodigo)
                    Mensaje("Impresora " & impresora1 & " encontrada... ")
                End If
                impresora2 = sentFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA3),'')", "DETPC", "[IP] = '" & IpMaquina & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE", cod_comprob_pc, EmpCodigo)
                Mensaje("Segunda impresora encontrada: " & impresora2)
                ImpSal.DataSourceConnections.Clear()
                Dim Impresora As String
                If forCobro = 0 Then
                    If i = 1 Then
                        Impresora = impresora2
                        Dim ds_ As DataSet = sentInf.ImpfacturaautoimpresorTintometricoDE(Origen_, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codventa, canDecimales, "", "", "", "", 0)
                        ImpSal.SetDataSource(ds_)
                        ImpSal.PrintOptions.PrinterName = Impresora
                        ImpSal.PrintToPrinter(1, False, 0, 0)
                        ImpSal.Dispose()
                        Exit Sub
                    End If
                Else
                    If forCobro = 1 Then
                        If i < 3 Then
                            Impresora = impresora1
                        Else
                            Impresora = impresora2
                        End If
                    End If
                End If
                Dim ds As DataSet = sentInf.ImpfacturaautoimpresorTintometricoDE(Origen_, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codventa, canDecimales, "", "", "", "", 0)
                ImpSal.SetDataSource(ds)
                ImpSal.PrintOptions.PrinterName = Impresora

                ImpSal.PrintToPrinter(1, False, 0, 0)
                ImpSal.Dispose()
                i = i + 1
            Loop While i <= 3

        Catch ex As Exception
            If ImpSal IsNot Nothing Then ImpSal.Dispose()
            MsgBox("Error!! " & ex.Message)
        End Try
    End Sub
    Public Sub ImprimirComprobante2bk(ByVal codventa As Long)

        Try
            If RadioButton1.Checked Then
                Exit Sub
            End If

            Dim Sist As New Funcion.Sistema
            Dim sentInf As New SentInformes.Informes
            Dim i As Integer = 1
            Do
                Dim Origen_ As String = Sist.AppPath(False)
                Dim Pos As String = Origen_.Substring(Origen_.Length - 3, 3)
                If Pos = "bin" Then
                    Origen_ = Origen_.Substring(0, Origen_.Length - 4)
                End If


                Dim ImpSal As New impFacturaTintoFE
                Dim Impresora As String = " "
                Dim cod_comprob_pc As Integer = sentFuncion.ExecuteScalar("SELECT MAX(TC.CODCOMPROBANTE) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 ")

                Origen_ = Origen_ & "\DsBalance.xsd"

                Mensaje("Direccion " & Origen_ & " encontrada... ")
                ImpSal.DataSourceConnections.Clear()

                Impresora = sentFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "[IP] = '" & IpMaquina & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE", cod_comprob_pc, EmpCodigo)
                Mensaje("Impresora " & Impresora & " encontrada... ")
                ImpSal.DataSourceConnections.Clear()
                Dim ds As DataSet = sentInf.ImpfacturaautoimpresorTintometricoDE(Origen_, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codventa, canDecimales, "", "", "", "", 0)
                ImpSal.SetDataSource(ds)
                ImpSal.PrintOptions.PrinterName = Impresora

                ImpSal.PrintToPrinter(1, False, 0, 0)
                ImpSal.Dispose()
                i = i + 1
            Loop While i <= 3

        Catch ex As Exception
            MsgBox("Error!! " & ex.Message)
        End Try
    End Sub


End Class
End Namespace
