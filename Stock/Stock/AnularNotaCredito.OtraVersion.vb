Namespace Stock
Public Class AnularNotaCredito
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVentas As New SentVentas.Ventas
    Dim sentDevolucion As New SentDevolucion.Devolucion
    Dim zalroRex As New ZalroRex.Cobranzas
    Dim codSucursal As Long
    Dim dtDetalle As DataTable
    Dim dtCabecera As DataTable
    Dim color1 As String
    Dim color2 As String
    Dim FacturacionElectronicaServices As New JalreNix.Ws(Principal.FAC_URL)
    Dim enviarComprobante As Boolean
    Dim ConsultaFactura As New JalreNix.ReEnvio_ReConsulta(Principal.URL)
    Dim dtNC As New DataTable
    Dim _resultado As Boolean
    Dim sucursal As Long
    Dim moneda As Long

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(MyBase.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, MyBase.ClientRectangle)
        Catch
            Return
        Finally
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
    End Sub
    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        dtCabecera = New DataTable("CABECERA")
        Label7.Text = "Motivo"
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler KeyPress, AddressOf Salir
    End Sub
  
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        motTXT.Text = ""
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        Label8.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
        Label6.Text = ""
    End Sub
    Public Sub Configuraciones()
        Dim execAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim assemblyPath As String = execAssembly.Location
        Dim Path As String = assemblyPath
        Path = IO.Path.GetDirectoryName(assemblyPath)
        Dim File As New IO.FileInfo(Path & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(File.FullName)
        For Each libros As Xml.XmlNode In doc("configuration")("Usuario")
            If libros.Name = "add" Then
                If libros.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(libros.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If libros.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(libros.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim execAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim assemblyPath As String = execAssembly.Location
        Dim Path As String = assemblyPath
        Path = IO.Path.GetDirectoryName(assemblyPath)
        Dim File As New IO.FileInfo(Path & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(File.FullName)
        For Each libros As Xml.XmlNode In doc("configuration")("Usuario")
            If libros.Name = "add" Then
                If libros.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    libros.Attributes.GetNamedItem("value").Value = color1
                End If
                If libros.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    libros.Attributes.GetNamedItem("value").Value = color2
                End If
            End If

        Next
        doc.Save(File.FullName)
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub
    Private Sub Anular()
        Dim comp As Short
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            Return
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número")
            TextBox4.Focus()
            Return
        End If

        Dim fecha As String = ""
        fecha = Principal.funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHADEVOLUCION,103),'')", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
        If Not ControlFechaCierre(fecha) Then
            Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual de configuración")
            Exit Sub
        End If

        Dim CodigoCierreActual As Long
        CodigoCierreActual = Principal.funcion.Maximo("CODCIERRE", "STOCKCIERRE WHERE FECHAFINCIERRE = (SELECT MAX(FECHAFINCIERRE) FROM STOCKCIERRE)")

        If CodigoCierreActual > 0 Then
            Dim sFechaInicioUltimoCierre As String = Principal.funcion.Descripcion_Tabla_Especial("Convert(VARCHAR(10), FECHAFINCIERRE, 103)", "STOCKCIERRE", "CODCIERRE", CodigoCierreActual.ToString())
            If CDate(fecha) <= CDate(sFechaInicioUltimoCierre) Then
                Mensaje("No es posible Anular este comprobante, La fecha del Movimiento se encuentra en un rango cerrado de STOCK")
                Exit Sub
            End If
        End If

        comp = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo)
        If TextBox3.Text <> "" Then
            If TextBox3.Tag <> comp Then
                Mensaje("NO COINCIDEN COMPROBANTE")
                Limpiar()
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        If sentFuncion.Maximo("CODDEVOLUCION", "MOVIASIENTOMOVI WHERE CODDEVOLUCION = " + Val(TextBox4.Tag).ToString + " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
            TextBox3.Focus()
            Exit Sub
        End If

        If MsgBox("¿Está seguro de anular este comprobante?", vbQuestion + vbYesNo, "Anular") = MsgBoxResult.Yes Then

            Dim numdevolucion As String = dtCabecera.Rows(0)("NUMDEVOLUCION")
            Dim codcliente As Long = dtCabecera.Rows(0)("CODCLIENTE")
            Dim fechadevolucion As String = dtCabecera.Rows(0)("FECHADEVOLUCION")
            Dim codcomprobante As Long = dtCabecera.Rows(0)("CODCOMPROBANTE")
            Dim codSucursalDevolucion As Long = dtCabecera.Rows(0)("CODSUCURSAL")
            Dim cobro As Long = Principal.funcion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", _
            "NUMCOMPROBANTE = '" & numdevolucion.Trim & "' AND CODCLIENTE = " & codcliente & " AND FECHACOBRO = '" & fechadevolucion.Trim & "' AND CODCOMPROBANTE", codcomprobante, EmpCodigo)
            If cobro > 0 Then
                If Principal.funcion.Validar_Tabla("TIPCOBRO", "COBRANZAS", "CODCOBRANZA", cobro, EmpCodigo) = 0 And Principal.funcion.Validar_Tabla("CODCOBRANZA", "APLICACIONRECIBO", "CODCOBRANZA", cobro, EmpCodigo) > 0 Then
                    Mensaje("No se puede anular, la nota de Crédito tiene pagos aplicados. Elimine todas las aplicaciones y vuelva a intentar")
                    Limpiar()
                    TextBox3.Focus()
                    Exit Sub
                Else
                    Mensaje("No se puede anular, la nota de Crédito tiene recibos generados en caja. Anule las cobranzas en caja para continuar")
                    Limpiar()
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If

            Dim actual As Date = Principal.funcion.ExecuteScalar("SELECT GETDATE()")
            comp = Principal.funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)


            If comp = 1 Then
                URL = sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " + EmpCodigo.ToString + "---AVE MARIA", "", EmpCodigo)
                ConsultaFactura = New JalreNix.ReEnvio_ReConsulta(URL)

                Dim resultadoConsulta As JalreNix.ReEnvio_ReConsulta

                Dim FechaCaba As String = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHADEVOLUCION,103)", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo)
                Dim dias As Long
                Dim CDC As String = Principal.funcion.Descripcion_Tabla("CDC", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo)
                resultadoConsulta = ConsultaFactura.ConsultaFacturaXCdc(CDC, "")
                If resultadoConsulta.ExisteComprobante = "0" Then
                    MsgBox("Inconvenientes en la anulacion, no se pudo realizar el proceso" + Chr(13) + Chr(10) + "Consulte con su Adminsitrador o Soporte")
                    Exit Sub
                End If

                Dim documentoconsulta As New Xml.XmlDocument
                documentoconsulta.LoadXml(resultadoConsulta.FechaProceso)
                FechaCaba = resultadoConsulta.Necesito(documentoconsulta)
                Dim localElement = DateTime.ParseExact(FechaCaba, "yyyy-MM-dd'T'HH:mm:sszzz", Globalization.CultureInfo.InvariantCulture)
                dias = Math.Abs(DateDiff(DateInterval.Minute, actual, localElement, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))

                If Not (dias < 2880) Then
                    _resultado = False
                    enviarconsulta(TextBox4.Text, TextBox4.Tag, CDC, CInt(dias))
                    If _resultado = False Then
                        MsgBox("Inconvenientes en la anulacion, no se pudo realizar el proceso" + Chr(13) + Chr(10) + "Consulte con su Adminsitrador o Soporte")
                        Exit Sub
                    End If
                    Exit Sub
                Else
                    FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " + EmpCodigo.ToString + "---AVE MARIA", "", EmpCodigo)
                    FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                    enviarComprobante = FacturacionElectronicaServices.Anular(TextBox4.Tag, CDC, Label8.Text, EmpCodigo, 7)
                End If

                If Not enviarComprobante Then
                    If MsgBox("Error en el Envio. ¿Reenviar Nuevamente la peticion a la SET?", vbQuestion + vbYesNo, "Anular") = MsgBoxResult.Yes Then
                        _resultado = False
                        enviarconsulta(TextBox4.Text, TextBox4.Tag, CDC)
                        If _resultado = False Then
                            MsgBox("Inconvenientes en la anulacion, no se pudo realizar el proceso" + Chr(13) + Chr(10) + "Consulte con su Adminsitrador o Soporte")
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    If sentDevolucion.Anular(TextBox4.Tag, codSucursalDevolucion, TxtMoneda4.TxtMonedaBase, dtDetalle, dtCabecera, EmpCodigo, UsuCodigo) Then

                        Mensaje("Comprobante anulado correctamente")
                        Limpiar()
                    Else
                        Mensaje("Comprobante no ha sido anulado")
                        Limpiar()
                        TextBox3.Focus()
                    End If
                End If
            Else

                If sentDevolucion.Anular(TextBox4.Tag, codSucursalDevolucion, TxtMoneda4.TxtMonedaBase, dtDetalle, dtCabecera, EmpCodigo, UsuCodigo) Then

                    Mensaje("Comprobante anulado correctamente")
                    Limpiar()
                Else
                    Mensaje("Comprobante no ha sido anulado")
                    Limpiar()
                    TextBox3.Focus()
                End If

            End If
        End If
        TextBox3.Focus()
    End Sub
    Public Sub CargarDetalle()
        dtDetalle = sentDevolucion.DsRecorrerDetalle(Val(TextBox4.Tag))
    End Sub
    Public Sub CargarCabecera()
        dtCabecera = sentDevolucion.DsRecorrerDescripcion(TextBox4.Tag)
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante")
            If Campo_clave_tablas = "0" Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            motTXT.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("DEVOLUCION V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE" _
            & " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", _
            "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMDEVOLUCION) + ' - ' +" _
            & " LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", _
            "V.CODDEVOLUCION", "RTRIM(V.NUMDEVOLUCION)", "Buscar Nota de Crédito ", "V.CODCOMPROBANTE = " & TextBox3.Tag & " AND V.CODEMPRESA =", _
            "", "", "CONVERT(VARCHAR(10), V.FECHADEVOLUCION, 103)", "Fecha")

            If Campo_clave_tablas = "0" Then
                TextBox4.Text = ""
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Principal.funcion.Descripcion_Tabla("NUMDEVOLUCION", "DEVOLUCION", "CODDEVOLUCION", Campo_clave_tablas, EmpCodigo)
                Label6.Text = Campo1_clave
            End If
            Dim cod As Short = 0
            cod = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo)
            If TextBox3.Text <> "" Then
                If TextBox3.Tag <> cod Then
                    Mensaje("NO COINCIDEN COMPROBANTE")
                    Limpiar()
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'Validacion de datos compartidos en tablas
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Label21 As New Label
        If TextBox4.Text.Trim <> "" Then
            If Label6.Text.Trim = "" Then
                Label6.Text = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),MAX(FECHADEVOLUCION), 103) ", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text.Trim, EmpCodigo)
            End If
            'Validacion de datos compartidos en tablas
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, Label6, "CODDEVOLUCION", "DEVOLUCION", "CONVERT(VARCHAR(10),FECHADEVOLUCION, 103)", "CODCOMPROBANTE = " & TextBox3.Tag & " AND FECHADEVOLUCION = '" & Label6.Text & "' AND NUMDEVOLUCION", EmpCodigo))
        End If

        If TextBox4.Text <> "" Then
            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            moneda = Principal.funcion.Validar_Tabla("CODMONEDA", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo)
            If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
                TxtMoneda4.TxtMonedaDecimales = CStr(0)
            Else
                TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            End If
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            CargarCabecera()
            CargarDetalle()
        Else
            Limpiar()
        End If
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub
    Private Sub motTXT_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles motTXT.Validated
        'Validacion por rango
        Mensaje(funcion.descripcion_rango(motTXT, Label8, "NUMMOTIVO", "MOTIVOANULACION", "DESMOTIVO", EmpCodigo))
    End Sub
    Private Sub motTXT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles motTXT.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdAnular.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MOTIVOANULACION", "DESMOTIVO", "CODMOTIVO", "NUMMOTIVO", "Buscar Motivo Anulacion")
            If Campo_clave_tablas = "0" Then
                motTXT.Tag = 0
                motTXT.Text = ""
                Label8.Text = ""
            Else
                motTXT.Tag = Campo_clave_tablas
                motTXT.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub enviarconsulta(ByVal Numero As String, ByVal codigo As String, cdc As String, Optional diasvenc As Integer = 0)
        dtNC.Rows.Clear()
        URL = sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " + EmpCodigo.ToString + "---AVE MARIA", "", EmpCodigo)
        ConsultaFactura = New JalreNix.ReEnvio_ReConsulta(URL)
        Dim puntoEmision As String
        Dim estableciminto As String
        Dim secuencia As String
        Dim estado As Short
        Dim fechaconsulta As String = ""
        Dim timbrado As String = ""
        Dim resultadoConsulta As JalreNix.ReEnvio_ReConsulta
        dtNC = sentDevolucion.DtNC(Val(TextBox4.Tag))
        sucursal = dtCabecera.Rows(0)("CODSUCURSAL")
        diasvenc = Math.Ceiling(diasvenc / 60 / 24)
        If dtNC.Rows.Count > 0 Then
            Dim i As Integer = 0
            For i = 0 To dtNC.Rows.Count - 1
                estado = dtNC.Rows(i).Item("ESTADO")
                fechaconsulta = dtNC.Rows(i).Item("FECHA")
                timbrado = dtNC.Rows(i).Item("NROTIMBRADO")
            Next

            If estado = 0 Then
                estableciminto = Numero.Substring(0, 3)
                puntoEmision = Numero.Substring(3, 3)
                secuencia = Numero.Substring(6, 7)
                resultadoConsulta = ConsultaFactura.ConsultaEstadoFactura(estableciminto, puntoEmision, timbrado, secuencia, 5)
                sentFuncion.InsertarLog("CONSULA API: ESTADO ANULACION = " + resultadoConsulta.Estado + "; ESTADO COMPROBANTE = " + resultadoConsulta.EstadoProceso + "; COMPROBANTE N° = " + Numero + "; FECHA = " + fechaconsulta, Val(TextBox4.Tag), 7)
                If resultadoConsulta.Estado = "ANULADO" Or resultadoConsulta.Estado = "ANULAR" Then
                    If Not ControlFechaCierre(fechaconsulta) Then
                        Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual")
                        Exit Sub
                    End If
                    If sentDevolucion.Anular(TextBox4.Tag, sucursal, TxtMoneda4.TxtMonedaBase, dtDetalle, dtCabecera, EmpCodigo, UsuCodigo) Then
                        Mensaje("Comprobante anulado correctamente")
                        Limpiar()
                    Else
                        Mensaje("Comprobante no ha sido anulado")
                        Limpiar()
                        TextBox3.Focus()
                    End If
                    _resultado = True
                ElseIf resultadoConsulta.Estado = "NO_ANULADO" Then
                    If diasvenc >= 3 Then
                        MsgBox("El comprobante se encuentra fuera del rango" + Chr(13) + Chr(10) + "De fecha valida para la anulacion no mayor a 72hrs.")
                        Exit Sub
                    End If

                    If Not ControlFechaCierre(fechaconsulta) Then
                        Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual")
                        Exit Sub
                    End If

                    FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " + EmpCodigo.ToString + "---AVE MARIA", "", EmpCodigo)
                    FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                    enviarComprobante = FacturacionElectronicaServices.Anular(TextBox4.Tag, cdc, Label8.Text, EmpCodigo, 7)
                    If enviarComprobante = True Then
                        If sentDevolucion.Anular(TextBox4.Tag, sucursal, TxtMoneda4.TxtMonedaBase, dtDetalle, dtCabecera, EmpCodigo, UsuCodigo) Then
                            Mensaje("Comprobante anulado correctamente")
                            Limpiar()
                        Else
                            Mensaje("Comprobante no ha sido anulado")
                            Limpiar()
                            TextBox3.Focus()
                        End If
                        _resultado = True
                    End If

                End If
            End If
        End If
    End Sub
End Class
End Namespace
