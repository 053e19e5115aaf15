Option Compare Text

Namespace stock
Partial Public Class AnularNotaCredito
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVentas As New SentVentas.Ventas
    Dim sentDevolucion As New SentDevolucion.Devolucion
    Dim zalroRex As New ZalroRex.Cobranzas
    Dim codSucursal As Long
    Friend TipoOperacion As Tipo = Tipo.Anular
    Sub New()

        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub
#Region "REDONDEADO DE FORMULARIO"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linearBrush As Drawing.Brush
        Try
            linearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not linearBrush Is Nothing Then
                linearBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region
#Region "CARGAR"
    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()

        TextBox3.Focus()

    End Sub
#End Region
#Region "FUNCIONES"
    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        dtCabecera = New DataTable("CABECERA")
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
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE

        codSucursal = 0
        Label6.Text = ""
    End Sub
    Sub Configuraciones()
        Dim oAssembly As Reflection.Assembly
        Dim sAssemblyPath As String
        Dim sAssemblyFolder As String
        'obtiene el assembly que se está ejecutando (el assembly actual)
        oAssembly = Reflection.Assembly.GetExecutingAssembly()
        'obtiene la ruta hacia el assembly
        sAssemblyPath = oAssembly.Location
        'por último obtenemos la carpeta hacia el assembly
        sAssemblyFolder = sAssemblyPath
        sAssemblyFolder = System.IO.Path.GetDirectoryName(sAssemblyPath)
        Dim fic As System.IO.FileInfo = New System.IO.FileInfo(sAssemblyFolder & "\ElriVo.xml")
        ' Here, we load the document from the previously created file.
        Dim doc As New Xml.XmlDocument
        doc.Load(fic.FullName)
        For Each child As Xml.XmlNode In doc("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim oAssembly As Reflection.Assembly
        Dim sAssemblyPath As String
        Dim sAssemblyFolder As String
        'obtiene el assembly que se está ejecutando (el assembly actual)
        oAssembly = Reflection.Assembly.GetExecutingAssembly()
        'obtiene la ruta hacia el assembly
        sAssemblyPath = oAssembly.Location
        'por último obtenemos la carpeta hacia el assembly
        sAssemblyFolder = sAssemblyPath
        sAssemblyFolder = System.IO.Path.GetDirectoryName(sAssemblyPath)
        Dim fic As System.IO.FileInfo = New System.IO.FileInfo(sAssemblyFolder & "\ElriVo.xml")
        ' Here, we load the document from the previously created file.
        Dim doc As New Xml.XmlDocument
        doc.Load(fic.FullName)
        For Each child As Xml.XmlNode In doc("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    child.Attributes.GetNamedItem("value").Value = color1
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    child.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        doc.Save(fic.FullName)
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyscan As Short = Asc(e.KeyChar)
        Select Case keyscan
            Case Keys.Escape
                Close()
        End Select
    End Sub
    Public Sub EnviarCorreoAnulacion(ByVal codigo As Long, ByVal cdc As String, codComprobanteSet As Integer)
        Dim dt As DataTable = sentFuncion.TraerDataTable("SELECT FECHAHORAEMISION, ISNULL(RucReceptor, numeroDocumentoReceptor) as Receptor, razonSocialReceptor  
FROM VISTA_CABECERA_NOTADECREDITO_DE WHERE CODDEVOLUCION = " & codigo)
        If dt.Rows.Count > 0 Then
            Dim ruc As String = dt.Rows(0).Item("Receptor")
            Dim fechaEmision As String = dt.Rows(0).Item("FECHAHORAEMISION")
            Dim razonSocial As String = dt.Rows(0).Item("razonSocialReceptor")
            Dim descripComprobanteSET As String = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "COMPROBANTESET", "CODCOMPROBANTESET", codComprobanteSet, EmpCodigo, True)
            Dim html As String = sentFuncion.GetHTMLBodyCancelacionDE(razonSocial, cdc, cdc.Substring(11, 13), fechaEmision, ruc, descripComprobanteSET, sentFuncion.Descripcion_Tabla("TIMBRADO", "DEVOLUCION", "CODDEVOLUCION", codigo, EmpCodigo, True), EmpDescripcion)

            Dim corr As String = GetCorreos(sentFuncion.Validar_Tabla("CODCLIENTE", "DEVOLUCION", "CODDEVOLUCION", codigo, EmpCodigo, True))
            Dim correo As New Emailer.Correo

            correo.Destinatario = corr
            correo.CC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.CC}
            correo.BCC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.BCC}
            correo.Asunto = "Notificación de Cancelación de Comprobante Electrónico Nº " & cdc.Substring(11, 13)
            correo.Adjuntos = {}
            correo.Body = html
            correo.Enviar(FacturacionElectronica.Configuracion.ConfiguracionCorreo, True)

        End If
    End Sub

    Dim dtDetalle As DataTable
    Dim dtCabecera As DataTable
    Dim color1 As String
    Dim color2 As String
    Dim sucursal As Long
    Dim moneda As Long
    Public Sub CargarDetalle()
        dtDetalle = sentDevolucion.DsRecorrerDetalle(Val(TextBox4.Tag))
    End Sub
    Public Sub CargarCabecera()
        dtCabecera = sentDevolucion.DsRecorrerDescripcion_especial(TextBox4.Tag)
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then
            Exit Sub
        End If
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyscan As Short = Asc(e.KeyChar)
        Select Case keyscan
            Case Keys.Enter
                TextBox4.Focus()
            Case 42
                Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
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
        End Select
        If keyscan = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyscan As Short = Asc(e.KeyChar)
        Select Case keyscan
            Case Keys.Enter
                cmdAnular.Focus()
            Case 42
                Buscar_Tabla_Ultimo("DEVOLUCION V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMDEVOLUCION) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", "V.CODDEVOLUCION", "RTRIM(V.NUMDEVOLUCION)", "Buscar Nota de Crédito ", "V.CODCOMPROBANTE = " & TextBox3.Tag & " AND V.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), V.FECHADEVOLUCION, 103)", "Fecha", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = "0" Then
                    TextBox4.Text = ""
                Else
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMDEVOLUCION", "DEVOLUCION", "CODDEVOLUCION", Campo_clave_tablas, EmpCodigo, True)
                    Label6.Text = Campo1_clave
                End If
                e.Handled = True
        End Select
        If keyscan = 0 Then e.Handled = True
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
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Label20 As New Label

        If sentFuncion.TraeImporte("count(coddevolucion)", "DEVOLUCION", "CODCOMPROBANTE = " & TextBox3.Tag & " and NUMDEVOLUCION", TextBox4.Text.Trim.Replace("'", "''"), EmpCodigo) > 1 Then
            Mensaje("Hay mas de 1 devolución con el mismo número")
            Buscar_Tabla_Ultimo("DEVOLUCION V inner join TIPOCOMPROBANTE T on V.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES CL on V.CODCLIENTE = CL.CODCLIENTE", "ltrim(rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE))", "V.CODDEVOLUCION", "RTRIM(V.NUMDEVOLUCION)", "DEVOLUCION con número: " & TextBox4.Text.Trim, "V.CODCOMPROBANTE = " & TextBox3.Tag & " and V.NUMDEVOLUCION = '" & TextBox4.Text.Trim.Replace("'", "''") & "' and V.CODEMPRESA =", "", "", "rtrim(T.NUMTIPOCOMPRO)", "Tipo de Comprobante", "convert(varchar(10), V.FECHADEVOLUCION, 103)", "Fecha", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                Label6.Text = Campo2_clave
            End If
        Else
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, Label20, "CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", "NUMDEVOLUCION", EmpCodigo))
        End If

        If TextBox4.Text.Trim <> "" Then
            If Label6.Text.Trim = "" Then
                Label6.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),MAX(FECHADEVOLUCION), 103) ", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text.Trim.Replace("'", "''"), EmpCodigo, True)
            End If
        End If

        If Not TextBox4.Text = "" Then


            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo, True)

            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo, True)
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
            Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
            TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo, True)
            moneda = sentFuncion.Validar_Tabla("CODMONEDA", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo, True)
            If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo, True) = 0 Then
                TxtMoneda4.TxtMonedaDecimales = 0
            Else
                TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            End If

            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            CargarCabecera()
            CargarDetalle()
        Else
            Call Limpiar()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub
#End Region
#Region "BOTONES"
    Private Async Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Me.cmdAnular.Enabled = False

        Await Anular()


        Me.cmdAnular.Enabled = True
    End Sub
#Region "ELECTRONICO"

    Private Async Function Anular() As Task

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            Exit Function
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número")
            TextBox4.Focus()
            Exit Function
        End If
        Dim fecha As String = sentFuncion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHADEVOLUCION,103),'')", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo, True)
        If Not ControlFechaCierre(fecha) Then
            Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual de configuración")
            Exit Function
        End If
        If sentFuncion.Validar_NumCodigo("NUMDEVOLUCION", "DEVOLUCIONANULADOS", "NUMDEVOLUCION =  '" & TextBox4.Text.Replace("'", "''") & "' AND CODCLIENTE = " & Val(TextBox1.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " and codempresa=", EmpCodigo) = True Then
            Mensaje("Este comprobante ya está anulado")
            TextBox3.Focus()
            Exit Function
        End If

        Dim _numAsiento As Long = sentFuncion.Maximo("CODDEVOLUCION", "MOVIASIENTOMOVI WHERE coddevolucion is not null and CODDEVOLUCION = " & Val(TextBox4.Tag) & " ")
        If _numAsiento > 0 Then
            Mensaje("Esta devolucion no se puede anular porque ya fue generado el asiento correspondiente")
            TextBox3.Focus()
            Exit Function
        End If

        If MsgBox("¿Está seguro de anular este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Anular") = MsgBoxResult.Yes Then
            Dim numComprobante As String = dtCabecera.Rows(0).Item("NUMDEVOLUCION")
            Dim codCliente As Long = dtCabecera.Rows(0).Item("CODCLIENTE")
            Dim fechaCobro As String = dtCabecera.Rows(0).Item("FECHADEVOLUCION")
            Dim codComprobanteNC As Long = dtCabecera.Rows(0).Item("CODCOMPROBANTE")
            Dim codSucursal As Long = dtCabecera.Rows(0).Item("CODSUCURSAL")
            Dim codCobranza As Long = sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "NUMCOMPROBANTE = '" & numComprobante.Trim & "' AND CODCLIENTE = " & codCliente & " AND FECHACOBRO = '" & fechaCobro.Trim & "' AND CODCOMPROBANTE", codComprobanteNC, EmpCodigo, True)

            If codCobranza > 0 Then
                'verificar si el recibo ya tiene aplicaciones
                If sentFuncion.Validar_Tabla("TIPCOBRO", "COBRANZAS", "CODCOBRANZA", codCobranza, EmpCodigo, True) = 0 And sentFuncion.Validar_Tabla("CODCOBRANZA", "APLICACIONRECIBO", "CODCOBRANZA", codCobranza, EmpCodigo, True) > 0 Then
                    Mensaje("No se puede anular, la devolución tiene pagos aplicados. Elimine todas las aplicaciones y vuelva a intentar")
                    Limpiar()
                    TextBox3.Focus()
                    Exit Function
                End If
            End If

            'DE

            If 1 = sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox3.Tag, EmpCodigo, True) Then
                If TipoOperacion = Tipo.Anular Then
                    'DE
                    Dim cdc As String = sentFuncion.Descripcion_Tabla("CDC", "DevolucionDE", "CODDEVOLUCION =" & TextBox4.Tag & " -----", 1, 1, True)

                    Using motivo As New FacturacionElectronica.frmMotivoCancelacion(0)
                    motivo.ShowDialog()


                    If motivo.DialogResult = Windows.Forms.DialogResult.Yes Then
                        If Await FacturacionElectronica.Cancelacion.AnularComprobante(cdc, motivo.cbxMotivoSET.Text, motivo.cbxMotivoSET.SelectedValue, TextBox4.Text.Trim.Substring(0, 3), FacturacionElectronica.DevolucionDE.getDatosTabla) Then
                            motivo.Dispose()
                            Dim codDevolucion As Long = Val(TextBox4.Tag)
                            Dim codComprobanteSet As Integer = FacturacionElectronica.DevolucionDE.getDatosTabla.codComprobanteSet
                            Dim t As New Task(Sub() EnviarCorreoAnulacion(codDevolucion, cdc, codComprobanteSet))
                            t.ContinueWith(Sub(r) Mensaje("Error al enviar correo de anulación: " & r.Exception.GetBaseException.Message), System.Threading.CancellationToken.None, TaskContinuationOptions.OnlyOnFaulted, TaskScheduler.FromCurrentSynchronizationContext())
                            t.Start()
                        Else
                            Exit Function
                        End If
                    Else
                        Exit Function
                    End If
                    End Using
                ElseIf TipoOperacion = Tipo.Inutilizar Then
                    Dim estadoSET As String = sentFuncion.Descripcion_Tabla("ESTADOSET", "DevolucionDE", "CODDEVOLUCION =" & TextBox4.Tag & " -----", 1, 1, True)
                    If estadoSET.ToUpper <> "Rechazado" Then
                        MsgBox("Comprobante no posee estado Rechazado por lo que no se puede inutilizar esta numeración", MsgBoxStyle.Information, "Inutilización")
                        Exit Function
                    Else
                        Using motivo As New FacturacionElectronica.frmMotivoCancelacion(0)
                        motivo.ShowDialog()


                        If motivo.DialogResult = Windows.Forms.DialogResult.Yes Then
                            Dim inutilizacion As New FacturacionElectronica.InutilizacionRangoComprobanteDE
                            Dim numComprobanteSET As String = TextBox4.Text.Trim
                            If Await inutilizacion.InutilizarRangoComprobante(numComprobanteSET.Substring(0, 3), SucCodigo, sentFuncion.Descripcion_Tabla("TIMBRADO", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo, True), numComprobanteSET.Substring(3, 3), numComprobanteSET.Substring(6, 7), numComprobanteSET.Substring(6, 7), sentFuncion.Descripcion_Tabla("SERIE", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo, True), motivo.cbxMotivoSET.Text, FacturacionElectronica.DevolucionDE.getDatosTabla.codComprobanteSet, TextBox3.Tag, EmpCodigo, UsuCodigo) = False Then
                                Mensaje("Comprobante no se pudo inutilizar en la SET")
                                Exit Function
                            End If
                        Else
                            Exit Function
                        End If
                        End Using
                    End If

                End If
            End If

            If codCobranza > 0 Then
                'actualizarda la cabecera de la cobranza y anular los detalles 
                If Not zalroRex.AnularNC_Caja(codCobranza, CANDECIMALESIMPORTE, MONEDA1, UsuCodigo, EmpCodigo) Then
                    Mensaje("Error al intentar anular Nota de Crédito en CAJA")
                    Limpiar()
                    TextBox3.Focus()
                    Exit Function
                End If
            End If

            'cabecera y detalle
            If sentDevolucion.Anular(TextBox4.Tag, TextBox3.Tag, codSucursal, TxtMoneda4.TxtMonedaBase, dtDetalle, dtCabecera, EmpCodigo, UsuCodigo) = True Then
                Mensaje("Comprobante anulado correctamente")
                Call Limpiar()
            Else
                Mensaje("Comprobante no ha sido anulado")
                Call Limpiar()
                TextBox3.Focus()
            End If

        End If
        TextBox3.Focus()
    End Function
#End Region
#End Region

    Enum Tipo
        Anular
        Inutilizar
    End Enum
End Class
End Namespace
