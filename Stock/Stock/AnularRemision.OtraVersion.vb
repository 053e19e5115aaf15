Option Compare Text
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports Funcion
Imports System
Imports FacturacionElectronica
Imports System.Threading.Tasks
Imports sentEntregaMercaderia
Namespace stock
Public Class AnularRemision
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVentas As New SentVentas.Ventas
    Dim sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    Dim ultimoinventario As String
    Dim codSucursal As Long
    Dim dtDetalle As DataTable
    Dim dettransferencia As New DataTable("transferenciaDetalle")
    Dim color1 As String
    Dim color2 As String
    Dim sucursal As Long
    Dim moneda As Long
    Dim cotizacion1 As Long
    Dim cotizacion2 As Long
    Dim importe As String
    Dim cantidad_total As String


    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()

        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    'Sobrecargamos el evento para dibujar el fondo del formulario.
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'Creamos el pincel de tipo Degradado Lineal (Linear Gradient), utilizamos los colores y esquinas seleccionadas en los objectos ColorPicker
        'y especificamos el modo Diagonal Hacia delante (Forward Diagonal).
        Dim b As Brush = Nothing
        Try
            b = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            'Con el pincel ya definido, rellenamos el cliente utilizando la misma area que el cliente.
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Cuando el tamaño de la ventana del programa se cambia, redibujamos su contenido
        'para que el fondo se ajuste al cliente y se vea todo correctamente.
        Refresh()

    End Sub

    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        'Se llama a la sub Configuraciones para cargar los colores del formulario establecidos en el archivo de configuración
        Call Configuraciones()
        TextBox3.Tag = 49 'REMCODTIPOCOMPROBANTE
        TextBox3.Text = "REM"
        Label20.Text = "REMISION"
        TextBox4.Focus()

    End Sub

    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed


        AddHandler Me.KeyPress, AddressOf Salir


    End Sub

    Private Sub Limpiar()
        TextBox4.Text = ""
        Label6.Text = ""
        Label1.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        TextBox5.Tag = 0
        TextBox5.Text = ""
        TextBox6.Tag = 0
        TextBox6.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        codSucursal = 0
        moneda = 0
        cotizacion1 = 0
        cotizacion2 = 0
        importe = ""
    End Sub

    Public Sub Configuraciones()
        Dim objAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim strAssemblyPath As String = objAssembly.Location
        Dim strAssemblyName As String = strAssemblyPath
        strAssemblyName = Path.GetDirectoryName(strAssemblyPath)
        Dim xmlFile As New FileInfo(strAssemblyName & "\ElriVo.xml")
        Dim xdoc As New XmlDocument()
        xdoc.Load(xmlFile.FullName)

        Dim xnodoEliminar As XmlNode
        For Each xnodoEliminar In xdoc("configuration")("Usuario")
            If xnodoEliminar.Name = ("add") Then
                If xnodoEliminar.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(xnodoEliminar.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xnodoEliminar.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(xnodoEliminar.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub


    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim objAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim strAssemblyPath As String = objAssembly.Location
        Dim strAssemblyName As String = strAssemblyPath
        strAssemblyName = Path.GetDirectoryName(strAssemblyPath)
        Dim xmlFile As New FileInfo(strAssemblyName & "\ElriVo.xml")
        Dim xdoc As New XmlDocument()
        xdoc.Load(xmlFile.FullName)

        Dim xnodoEliminar As XmlNode
        For Each xnodoEliminar In xdoc("configuration")("Usuario")
            If xnodoEliminar.Name = ("add") Then
                If xnodoEliminar.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xnodoEliminar.Attributes.GetNamedItem("value").Value = color1
                End If
                If xnodoEliminar.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xnodoEliminar.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xdoc.Save(xmlFile.FullName)

    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        Dim desplegado As String
        desplegado = mensaje_desplegar
        If desplegado <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = desplegado
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyasc As Short = Asc(e.KeyChar)
        If keyasc = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()

    End Sub

    Public Sub CargarDetalle()
        dtDetalle = sentEntregaMercaderia.drDetalleCheck2(TextBox4.Text, Val(TextBox5.Tag), Val(TextBox3.Tag), Label6.Text)
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)
        If keyasc = 13 Then TextBox4.Focus()
        If keyasc = 42 Then
            Call Buscar_Tabla_Ultimo(" TIPOCOMPROBANTE", " DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "AnularRemision", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            keyasc = 0
        End If

        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)
        If keyasc = 13 Then cmdAnular.Focus()
        If keyasc = 42 Then
            Call Buscar_Tabla_Ultimo(" VENTASENTREGA", "CONVERT(VARCHAR(10),FECHAENTREGA,103)", "CODENTREGA", "NUMREMISION", "Remision", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If

        If keyasc = 0 Then
            e.Handled = True
        End If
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
        Dim lblcodventa = New Label()
        If sentFuncion.TraeImporte("count(CODVENTA)", "VENTASENTREGA", "CODCOMPROBANTE = " & TextBox3.Tag & " and NUMREMISION", TextBox4.Text.Trim, EmpCodigo) > 1 Then
            Mensaje("Hay mas de 1 remision con el mismo número")
            Call Buscar_Tabla_Ultimo("VENTASENTREGA VE INNER JOIN VENTAS V ON V.CODVENTA=VE.CODVENTA", "CONVERT(VARCHAR(10), FECHAENTREGA, 103)", "VE.CODVENTA", "(RTRIM(v.NUMVENTA) + ' - ' + CASE v.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Buscar Remisiones", "NUMREMISION = '" & TextBox4.Text.Replace("'", "''") & "' AND V.ESTADO <> 5 AND VE.CODCOMPROBANTE = " & TextBox3.Tag & " AND VE.CODEMPRESA = ", " VE.CODVENTA,v.NUMVENTA,V.MODALIDADPAGO,FECHAENTREGA", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
            End If
        Else
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, lblcodventa, "CODVENTA", "VENTASENTREGA", "NUMREMISION", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMREMISION", EmpCodigo))
        End If
        If TextBox4.Text.Trim <> "" Then
            Label6.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),MAX(FECHAENTREGA), 103) ", "VENTASENTREGA ", " CODCOMPROBANTE = " & TextBox3.Tag & " and CODVENTA = " & TextBox4.Tag & " AND NUMREMISION ", TextBox4.Text.Trim, EmpCodigo, True)
            Label12.Text = sentFuncion.ExecuteScalar("SELECT rtrim(RTRIM(C.NUMCLIENTE) + '  ' + RTRIM(C.NOMBRE) + ' ' +RTRIM(C.APELLIDO) ) AS descripcion  FROM VENTASENTREGA VE JOIN VENTAS V ON VE.CODVENTA = V.CODVENTA JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE WHERE VE.CODCOMPROBANTE = " & TextBox3.Tag & " AND VE.CODVENTA = " & TextBox4.Tag & " AND VE.NUMREMISION  = '" & TextBox4.Text.Trim().Replace("'", "''") & "'  AND VE.CODEMPRESA = '" & EmpCodigo & "' ")
            Label12.Tag = sentFuncion.ExecuteScalar("SELECT rtrim(C.CODCLIENTE)  AS descripcion  FROM VENTASENTREGA VE JOIN VENTAS V ON VE.CODVENTA = V.CODVENTA JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE WHERE VE.CODCOMPROBANTE = " & TextBox3.Tag & " AND VE.CODVENTA = " & TextBox4.Tag & " AND VE.NUMREMISION  = '" & TextBox4.Text.Trim().Replace("'", "''") & "'  AND VE.CODEMPRESA = '" & EmpCodigo & "' ")
        End If
        If TextBox4.Text <> "" Then
            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTASENTREGA", "CODCOMPROBANTE = " & TextBox3.Tag & " AND FECHAENTREGA = '" & Label6.Text & "' and CODVENTA = " & TextBox4.Tag & " AND NUMREMISION ", TextBox4.Text, EmpCodigo, True)
            TextBox5.Tag = codSucursal
            TextBox5.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo, True)
            Label10.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(DESSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo, True)
            CargarDetalle()
        Else
            Call Limpiar()
        End If
    End Sub

    Public Sub EnviarCorreoAnulacion(ByVal codigo As Long, ByVal cdc As String, ByVal codComprobanteSet As Integer, ByVal codCliente As Long)
        Dim datosDE As DataTable = sentFuncion.TraerDataTable("SELECT FECHAHORAEMISION, ISNULL(RucReceptor, numeroDocumentoReceptor) as Receptor, razonSocialReceptor, numeroTimbrado  
FROM VISTA_CABECERA_NOTAREMISION_DE WHERE CODIGO = " & codigo)

        If datosDE.Rows.Count > 0 Then
            Dim receptor As String = datosDE.Rows(0).Item("Receptor")
            Dim fechaEmision As String = datosDE.Rows(0).Item("FECHAHORAEMISION")
            Dim razonSocialReceptor As String = datosDE.Rows(0).Item("razonSocialReceptor")
            Dim numeroTimbrado As String = datosDE.Rows(0).Item("numeroTimbrado")
            Dim tipoComprobante As String = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "COMPROBANTESET", "CODCOMPROBANTESET", codComprobanteSet, EmpCodigo, True)

            Dim html As String = Principal.sentFunction.GetHTMLBodyCancelacionDE(razonSocialReceptor, cdc, cdc.Substring(11, 13), fechaEmision, receptor, tipoComprobante, numeroTimbrado, Principal.EmpDescripcion)
            Dim correoCliente As String = Principal.GetCorreos(codCliente)

            Dim correo As New Emailer.Correo
            correo.Destinatario = correoCliente
            correo.CC = New String() {Configuracion.ConfiguracionCorreo.CC}
            correo.BCC = New String() {Configuracion.ConfiguracionCorreo.BCC}
            correo.Asunto = "Notificación de Cancelación de Comprobante Electrónico Nº " & cdc.Substring(11, 13)
            correo.Adjuntos = New String() {}
            correo.Body = html
            correo.Enviar(Configuracion.ConfiguracionCorreo, True)
        End If

    End Sub

    Private Async Sub Anular()
        Me.moneda = sentFuncion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo, True)

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un  Comprobante")
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número")
            TextBox4.Focus()
        Else
            If MsgBox("¿Está seguro de anular este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Anular") = MsgBoxResult.Yes Then

                Dim cdc As String

                Dim msg As String = ""
                msg = sentEntregaMercaderia.drOrdenPreparacion(Val(TextBox4.Tag))

                'VALIDAMOS si el comprobante utilizado es electrónico, en ese caso, procedemos a su cancelación
                cdc = ""

                If 1 = sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox3.Tag, EmpCodigo, True) Then

                    cdc = sentFuncion.ExecuteScalar("SELECT MAX(VDE.CDC) FROM VENTASENTREGADE VDE JOIN VENTASENTREGA VE
ON VE.CODENTREGA = VDE.CODENTREGA WHERE VE.CODVENTA =" & TextBox4.Tag & "
AND VE.NUMREMISION = '" & TextBox4.Text.Replace("'", "''") & "'")

                    Dim frm As New frmMotivoCancelacion(New Integer)
                    frm.ShowDialog()

                    If frm.DialogResult = DialogResult.Yes Then
                        Dim anularComprobante As Boolean = Await Cancelacion.AnularComprobante(cdc, frm.cbxMotivoSET.Text, frm.cbxMotivoSET.SelectedValue, TextBox4.Text.Trim.Substring(0, 3), NotaRemisionDE.getDatosTabla(True))
                        If anularComprobante Then
                            Dim numRemision As String = TextBox4.Text
                            Dim codCliente As Long = CLng(Label12.Tag)
                            Dim codVenta As Long = Val(TextBox4.Tag)
                            Dim tarea As New Task(Sub()
                                                      Try
                                                          EnviarCorreoAnulacion(CLng(sentFuncion.ExecuteScalar("SELECT dbo.FN_TRAERCODIGOREMISION('" & numRemision.Replace("'", "''") & "'," & codVenta & ")")), cdc, NotaRemisionDE.getDatosTabla(True).codComprobanteSet, codCliente)
                                                      Catch ex As Exception
                                                      End Try
                                                  End Sub)
                            tarea.Start()
                        Else
                            frm.Dispose()
                            Exit Sub
                        End If
                    Else
                        frm.Dispose()
                        Exit Sub
                    End If
                    frm.Dispose()
                End If

                Dim frmOrden As New frmMensaje
                If msg <> "" Then
                    frmOrden.lblMensaje.Text = "Desea eliminar las ordenes," & vbCrLf & msg & " ," & vbCrLf & "asociadas de este comprobante,se borrará todo el historial"
                    frmOrden.ShowDialog()
                    If frmOrden.DialogResult = Windows.Forms.DialogResult.Yes Then
                        If sentEntregaMercaderia.Anular(CLng(TextBox4.Tag), 1, CLng(TextBox5.Tag), CLng(TextBox6.Tag), Me.dtDetalle, CLng(TextBox3.Tag), EmpCodigo, TextBox4.Text, Me.moneda, Label6.Text, Me.importe, Me.cantidad_total, UsuCodigo, cdc) Then
                            Call Limpiar()
                        Else
                            Mensaje("Remision no ha sido anulada")
                        End If
                    Else
                        If sentEntregaMercaderia.Anular(CLng(TextBox4.Tag), 0, CLng(TextBox5.Tag), CLng(TextBox6.Tag), Me.dtDetalle, CLng(TextBox3.Tag), EmpCodigo, TextBox4.Text, Me.moneda, Label6.Text, Me.importe, Me.cantidad_total, UsuCodigo, cdc) Then
                            Call Limpiar()
                        Else
                            Mensaje("Remision no ha sido anulada")
                        End If
                    End If
                Else


                    If sentEntregaMercaderia.Anular(CLng(TextBox4.Tag), 0, CLng(TextBox5.Tag), CLng(TextBox6.Tag), Me.dtDetalle, CLng(TextBox3.Tag), EmpCodigo, TextBox4.Text, Me.moneda, Label6.Text, Me.importe, Me.cantidad_total, UsuCodigo, cdc) Then
                        Mensaje("Remision anulada correctamente")
                        Call Limpiar()
                    Else
                        Mensaje("Remision no ha sido anulada")
                    End If

                End If
                frmOrden.Dispose()
            End If

        End If
    End Sub
End Class
End Namespace
