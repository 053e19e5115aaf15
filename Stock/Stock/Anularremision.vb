Imports System
Imports Funcion
Imports SentVentas
Imports sentEntregaMercaderia
Imports System.Xml
Imports System.Net.Mail
Imports System.Data
Imports System.Data.SqlClient
Imports Emailer
Namespace Stock
Partial Public Class AnularRemision
    Inherits System.Windows.Forms.Form
    Private sentFuncion As New Funcion.Funcion
    Private sentVentas As New SentVentas.Ventas
    Private sentEntregaMercaderia As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE
    Private ultimoinventario As String
    Private codSucursal As Long
    Private dtDetalle As DataTable
    Private dettransferencia As New DataTable("transferenciaDetalle")
    Private color1 As String
    Private color2 As String
    Dim sucursal, moneda, cotizacion1, cotizacion2 As Long
    Dim importe, cantidad_total As String
    
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Try
            Using b As New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        TextBox4.Focus()
    End Sub

    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Tag = 0
        TextBox4.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        TextBox1.Text = ""
        TextBox1.Tag = 0
        Label1.Text = ""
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

    Sub Configuraciones()
        Dim myAssembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim path As String = myAssembly.Location
        Dim directorio As String = path
        directorio = System.IO.Path.GetDirectoryName(path)
        Dim archivo As New System.IO.FileInfo(String.Concat(directorio, "\ElriVo.xml"))
        'creamos una instancia de la clase'
        Dim configuracion As New System.Xml.XmlDocument
        'cargamos el aechivo xml'
        configuracion.Load(archivo.FullName)

        'Recorremos la seccion appSettings'
        Dim xNodo As Xml.XmlNode
        'asignamos el elemento'
        For Each xNodo In configuracion("configuration")("Usuario")

            'verificamos si contiene el tag add'
            If xNodo.Name = "add" Then
                'compara con el nombre del textbox con con el key del tag'
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' me trae el value del key'
                    TopLeftColor.Color = System.Drawing.Color.FromName(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                'compara con el nombre del textbox con con el key del tag'
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    ' me trae el value del key'
                    BottomRightColor.Color = System.Drawing.Color.FromName(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
              
            End If

        Next
        'fin recorrer xml        
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim path As String = myAssembly.Location
        Dim directorio As String = path
        directorio = System.IO.Path.GetDirectoryName(path)
        Dim archivo As New System.IO.FileInfo(String.Concat(directorio, "\ElriVo.xml"))
        'creamos una instancia de la clase'
        Dim configuracion As New System.Xml.XmlDocument
        'cargamos el aechivo xml'
        configuracion.Load(archivo.FullName)

        'Recorremos la seccion appSettings'
        Dim xNodo As Xml.XmlNode
        'asignamos el elemento'
        For Each xNodo In configuracion("configuration")("Usuario")

            'verificamos si contiene el tag add'
            If xNodo.Name = "add" Then
                'compara con el nombre del textbox con con el key del tag'
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' me trae el value del key'
                    xNodo.Attributes.GetNamedItem("value").Value = color1
                End If
                'compara con el nombre del textbox con con el key del tag'
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    ' me trae el value del key'
                    xNodo.Attributes.GetNamedItem("value").Value = color2
                End If
              
            End If

        Next
        configuracion.Save(archivo.FullName)
        'fin recorrer xml   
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

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Call Anular()
    End Sub

    Public Sub EnviarCorreoAnulacion(ByVal codigo As Long, ByVal cdc As String, ByVal codComprobanteSet As Integer)

        Dim dt As DataTable
        dt = funcion.TraerDataTable("SELECT FECHAHORAEMISION, ISNULL(RucReceptor, numeroDocumentoReceptor) as Receptor, razonSocialReceptor  " & vbCrLf &
            "FROM VISTA_CABECERA_NOTAREMISION_DE WHERE CODREMISION = " & codigo)

        If dt.Rows.Count > 0 Then

            Dim ruc As String = dt.Rows(0)("Receptor")
            Dim fecha As String = dt.Rows(0)("FECHAHORAEMISION")
            Dim receptor As String = dt.Rows(0)("razonSocialReceptor")

            Dim Comprobante As String = funcion.Descripcion_Tabla("DESCOMPROBANTE", "COMPROBANTESET", "CODCOMPROBANTESET", codComprobanteSet, EmpCodigo, True)

            Dim msj As String = funcion.GetHTMLBodyCancelacionDE(receptor, cdc, cdc.Substring(11, 13), fecha, ruc, Comprobante,
                                                               funcion.Descripcion_Tabla("NROTIMBRADO", "REMISION", "CODREMISION", codigo, EmpCodigo, True), EmpDescripcion)

            Dim correos As String = GetCorreos(TextBox1.Tag)

            Dim correo As New Correo
            correo.Destinatario = "notificaciones@empresa.example"
            correo.CC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.CC}
            correo.BCC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.BCC}
            correo.Asunto = "Notificación de Cancelación de Comprobante Electrónico Nº " & cdc.Substring(11, 13)
            correo.Adjuntos = New String() {}
            correo.Body = msj
            correo.Enviar(FacturacionElectronica.Configuracion.ConfiguracionCorreo, True)


        End If

    End Sub

    Sub CargarDetalle()
        dtDetalle = sentEntregaMercaderia.DsRecorrerDetalleRemision2(Val(TextBox4.Tag), Val(TextBox5.Tag), Val(TextBox3.Tag), Label6.Text)
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo(" TIPOCOMPROBANTE", " DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO",
                    "AnularRemision", "REMISION = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo(" REMISION", "CONVERT(VARCHAR(10),FECHAENTREGA,103)",
                "CODREMISION", "NUMREMISION", "Remision", "CODCOMPROBANTE = " & TextBox3.Tag & " AND ESTADO=0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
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
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular,
                                                 TextBox3, Label20, _
                                                "CODCOMPROBANTE", "TIPOCOMPROBANTE", _
                                                "DESCOMPROBANTE", "NUMTIPOCOMPRO", _
                                                 EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim sentLabel As New System.Windows.Forms.Label
        If sentFuncion.TraeImporte("count(CODVENTA)", "REMISION",
                                   "CODCOMPROBANTE = " & TextBox3.Tag & " and NUMREMISION",
                                   TextBox4.Text.Trim(), EmpCodigo) > 1 Then
            Mensaje("Hay mas de 1 remision con el mismo número")

            Buscar_Tabla_Ultimo("REMISION VE LEFT JOIN VENTAS V ON V.CODVENTA=VE.CODVENTA " &
                                "LEFT JOIN PRESUPUESTOVENTAS PV ON PV.CODPRESUPUESTO=VE.CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAENTREGA, 103)",
                                "VE.CODVENTA",
                                "(RTRIM(v.NUMVENTA) + ' - ' + CASE v.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Buscar Remisiones",
                                "NUMREMISION = '" & TextBox4.Text.Replace("'", "''") & "' AND V.ESTADO <> 1 AND VE.CODCOMPROBANTE = " & TextBox3.Tag & " AND VE.CODEMPRESA = ",
                                " VE.CODVENTA,v.NUMVENTA,V.MODALIDADPAGO,FECHAENTREGA")

            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
            End If
        Else
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, Label6, "CODREMISION", "REMISION", "NUMREMISION",
                                           "CODCOMPROBANTE = " & TextBox3.Tag & " AND FECHAENTREGA = '" & Label6.Text & "' AND NUMREMISION",
                                           EmpCodigo))
        End If

        If TextBox4.Text.Trim <> "" Then
            Dim fecha As String
            fecha = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),MAX(FECHAENTREGA), 103) ", "REMISION ",
                                                   " CODCOMPROBANTE = " & TextBox3.Tag & " and CODREMISION = " & TextBox4.Tag & " AND NUMREMISION ", TextBox4.Text.Trim(), EmpCodigo)
            Label6.Text = fecha
        End If

        If TextBox4.Text <> "" Then
            'CODIGO SUCURSAL
            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "REMISION",
                           "CODCOMPROBANTE = " & TextBox3.Tag & " AND FECHAENTREGA = '" & Label6.Text & "' and CODREMISION = " & TextBox4.Tag & " AND NUMREMISION ", TextBox4.Text, EmpCodigo)
            'NUEMERO SUCURSAL
            TextBox5.Tag = codSucursal
            TextBox5.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo)
            'DESCRIPCION SUCURSAL
            Label10.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(DESSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo)

            'SE CARGA EL DETALLE DE LA REMISION
            CargarDetalle()
        Else
            'Se limpia si no se encuentra la remision
            Limpiar()
        End If

    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            If funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION",
                               "NUMMOTIVOEMISION", TextBox1.Text, EmpCodigo) <> 0 Then
                TextBox1.Tag = funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION",
                               "NUMMOTIVOEMISION", TextBox1.Text, EmpCodigo)

                TextBox1.Text = funcion.Descripcion_Tabla("NUMMOTIVOEMISION", "MOTIVOEMISION",
                                                           "CODMOTIVOEMISION", TextBox1.Tag, EmpCodigo)


                Label1.Text = funcion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION",
                                                           "CODMOTIVOEMISION", TextBox1.Tag, EmpCodigo)
            Else
                Mensaje("EL MOTIVO NO CORRESPONDE PARA UNA ANULACION")

            End If

        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            cmdAnular.Focus()
            e.Handled = True
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("MOTIVOEMISION", "DESMOTIVOEMISION",
                    "CODMOTIVOEMISION", "NUMMOTIVOEMISION", "Buscar Motivo Anulacion", "CODTIPOMOTIVO = 0 AND 1 = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Async Sub Anular()

        Dim codComprobante As Integer
        Dim electronico As Integer
        Dim cdc As String = ""

        moneda = sentFuncion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA",
                                            Val(TextBox4.Tag), EmpCodigo)
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un  Comprobante")
            TextBox3.Focus()
        Else
            If TextBox4.Text = "" Then
                Mensaje("Ingrese un Número")
                TextBox4.Focus()
            Else
                If MsgBox("¿Está seguro de anular este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Anular") = MsgBoxResult.Yes Then 'Si Confirma que quiere Anular la remision
                    'SI EL COMPROBANTE ES ELECTRONICO SE ENVIA LA MISMA SOLICITUD PARA FACTURACION ELECTRONICA'


                    codComprobante = CInt(funcion.Descripcion_Tabla("CODCOMPROBANTE", "REMISION", "CODREMISION =" & TextBox4.Tag & " -----", 1, 1, True))
                    electronico = CInt(funcion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, EmpCodigo, True))

                    If electronico <> 0 Then 'true
                        cdc = funcion.Descripcion_Tabla("CDC", "REMISIONDE", ("CODREMISION =" & TextBox4.Tag & " -----"), 1, 1, True)

                        If Await If(inutilizar, InutilizarNumero(), FacturacionElectronica.Cancelacion.AnularComprobante(cdc, Label1.Text, CInt(TextBox1.Tag), TextBox4.Text.Trim.Substring(0, 3), FacturacionElectronica.NotaRemisionDE.getDatosTabla(True))) = True Then
                            Dim num As String = TextBox4.Text
                            Dim codRemision As Long = TextBox4.Tag
                            Dim tarea As New System.Threading.Tasks.Task(Sub()
                                                                             Try
                                                                                 Dim CodComprobanteSet As String
                                                                                 CodComprobanteSet = funcion.ExecuteScalar("DECLARE @CODCOMPROBANTE AS VARCHAR(20),@CODREMISION AS INT " & vbCrLf &
                                                                                                                           "SET @CODREMISION = " & codRemision & vbCrLf &
                                                                                                                           "SET @CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM REMISION WHERE CODREMISION = @CODREMISION) " & vbCrLf &
                                                                                                                           "SELECT CODCOMPROBANTESET FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = @CODCOMPROBANTE")
                                                                                 EnviarCorreoAnulacion(codRemision, cdc, CodComprobanteSet)


                                                                             Catch ex As Exception

                                                                             End Try
                                                                         End Sub)
                            tarea.Start()

                        Else
                            Exit Sub
                        End If

                    End If
                    If sentEntregaMercaderia.Anular(Val(TextBox4.Tag), dtDetalle, TextBox5.Tag, EmpCodigo) Then 'codmercaderia,detallemerca,codsucursal,empresa
                        Mensaje("Remision anulada correctamente")
                        Call Limpiar()
                    Else
                        Mensaje("Remision no ha sido anulada")
                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
