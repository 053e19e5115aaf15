Imports FacturacionElectronica
Imports Funcion
Imports System.IO
Imports System.Threading.Tasks
Imports System.Xml

Namespace Stock
Partial Public Class AnularDevolucionVenta
    Private sentDevolucion As New SentDevolucion.Devolucion
    Private ZalroRex As New ZalroRex.Cobranzas
    Private codSucursal As Long
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dr As SqlClient.SqlDataReader

    Dim color1 As String
    Dim color2 As String
    ''' <summary>True from Inutilizar Devolucion: an electronic note's number is voided instead of cancelled.</summary>
    Private ReadOnly inutilizar As Boolean

    Public Sub New(ByVal inutilizar As Boolean)
        InitializeComponent()
        Me.inutilizar = inutilizar
        If inutilizar Then Text = "Inutilizar Devolución por Venta"
    End Sub

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Ask the form to be redrawn
        Me.Refresh()

        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub


    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Draw a background image
        Dim _brush As System.Drawing.Brush = Nothing
        Try
            _brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(_brush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If _brush IsNot Nothing Then _brush.Dispose()
        End Try

    End Sub

    Private Sub _Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    Private Sub AnularDevolucionVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
        AddHandler Me.KeyPress, AddressOf Salir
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
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label7.Text = 0
        codSucursal = 0
    End Sub

    Private Sub Configuraciones()

        Dim _assembly As Reflection.Assembly
        Dim _path As String
        _assembly = Reflection.Assembly.GetExecutingAssembly()
        _path = _assembly.Location()
        _path = System.IO.Path.GetDirectoryName(_path)
        Dim DirInfo As IO.FileInfo = New IO.FileInfo(_path & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(DirInfo.FullName)
        For Each element As XmlNode In doc("configuration")("Usuario")
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If element.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim _assembly As Reflection.Assembly
        Dim _path As String
        _assembly = Reflection.Assembly.GetExecutingAssembly()
        _path = _assembly.Location()
        _path = System.IO.Path.GetDirectoryName(_path)
        Dim DirInfo As IO.FileInfo = New IO.FileInfo(_path & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(DirInfo.FullName)
        For Each element As XmlNode In doc("configuration")("Usuario")
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        element.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        element.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    element.Attributes.GetNamedItem("value").Value = color1
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    element.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        doc.Save(DirInfo.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = 27 Then
            Close()
        End If
    End Sub

    Private Sub cmdAnular_Click(sender As Object, e As EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    Sub CargarDetalle()
        dtDetalle = sentDevolucion.DsRecorrerDescripcionA(Val(TextBox4.Tag))
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox4.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox2.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla("DEVOLUCION D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL", "CONVERT(VARCHAR(10),D.FECHADEVOLUCION,103)",
                         "D.CODDEVOLUCION", "D.NUMDEVOLUCION", "Buscar Comprobante de Devolución", "D.ESTADO = 0 AND D.CODCOMPROBANTE = " & TextBox3.Tag & " AND D.CODEMPRESA = ", "", "", "S.DESSUCURSAL", "SUCURSAL", "", "", "",
                         "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Tag = Val(Campo_clave_tablas)
                TextBox4.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox4.Focus()
            Case Keys.Up
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox3.Focus()
            Case Keys.Up
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim NADA As New Label

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, NADA, "CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", "ESTADO IN(0, 1) AND NUMDEVOLUCION", EmpCodigo))

        If TextBox4.Text <> "" Then
            TextBox4.Tag = funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo)
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            TxtMoneda4.Text = funcion.Validar_Tabla("TOTALDEVOLUCION", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            CargarDetalle()
        Else
            Limpiar()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim() <> "" Then
            If funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox2.Text, EmpCodigo) <> 0 Then
                TextBox2.Tag = funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox2.Text, EmpCodigo)
                TextBox2.Text = funcion.Descripcion_Tabla("NUMMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox2.Tag, EmpCodigo)
                Label7.Text = funcion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox2.Tag, EmpCodigo)
            Else
                Mensaje("EL MOTIVO NO CORRESPONDE PARA UNA ANULACION", WinPopup1)
            End If
        End If

    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            cmdAnular.Focus()
            e.Handled = True
        End If
        If key = 42 Then
            Buscar_Tabla("MOTIVOEMISION", "DESMOTIVOEMISION", "CODMOTIVOEMISION", "NUMMOTIVOEMISION", "Buscar Motivo Anulacion", "CODTIPOMOTIVO = 0 AND 1 = ",
                         "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox3.Focus()
            Case Keys.Up
                TextBox4.Focus()
        End Select
    End Sub

    Public Sub EnviarCorreoAnulacion(codigo As Long, cdc As String, codComprobanteSet As Integer)
        Dim strSQL As String = "SELECT FECHAHORAEMISION, ISNULL(RucReceptor, numeroDocumentoReceptor) as Receptor, razonSocialReceptor  " & vbCrLf &
                               "FROM VISTA_CABECERA_NOTADECREDITO_DE WHERE CODDEVOLUCION = " & codigo
        Dim dt As DataTable = funcion.TraerDataTable(strSQL)
        If dt.Rows.Count > 0 Then
            Dim receptor As String = dt.Rows(0)("Receptor")
            Dim fechaEmision As String = dt.Rows(0)("FECHAHORAEMISION")
            Dim clienteNombre As String = dt.Rows(0)("razonSocialReceptor")
            Dim tipoDocumento As String = funcion.Descripcion_Tabla("DESCOMPROBANTE", "COMPROBANTESET", "CODCOMPROBANTESET", codComprobanteSet, EmpCodigo)

            Dim bodyHTML As String = funcion.GetHTMLBodyCancelacionDE(clienteNombre, cdc, cdc.Substring(11, 13), fechaEmision, receptor, tipoDocumento,
                                                           funcion.Descripcion_Tabla("TIMBRADO", "DEVOLUCION", "CODDEVOLUCION", codigo, EmpCodigo),
                                                           EmpDescripcion)
            Dim Destinatarios As String = GetCorreos(funcion.Validar_Tabla("CODCLIENTE", "DEVOLUCION", "CODDEVOLUCION", codigo, EmpCodigo))

            Dim enviar As New Emailer.Correo
            enviar.Destinatario = Destinatarios
            enviar.CC = New String() {Configuracion.ConfiguracionCorreo.CC}
            enviar.BCC = New String() {Configuracion.ConfiguracionCorreo.BCC}
            enviar.Asunto = "Notificación de Cancelación de Comprobante Electrónico Nº " & cdc.Substring(11, 13)
            enviar.Adjuntos = New String() {}
            enviar.Body = bodyHTML
            enviar.Enviar(Configuracion.ConfiguracionCorreo, True)

        End If
    End Sub

    Private Async Sub Anular()
        Dim fech As String = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        Dim diffDays As Long = 0
        Dim fechaDEV As String = ""
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número")
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Motivo de Anulación")
            TextBox2.Focus()
            Exit Sub
        End If

        If funcion.Validar_Tabla("ESTADO", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo) = 1 Then
            Mensaje("Esta factura ya fue anulada")
            TextBox3.Focus()
            Exit Sub
        End If


        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea anular el Comprobante"
        frm.ShowDialog()

        If frm.DialogResult <> DialogResult.Yes Then
            frm.Dispose()
            Me.TextBox3.Focus()
            Exit Sub
        End If
        frm.Dispose()

        Dim codTipoComprobante As Integer = funcion.Descripcion_Tabla("CODCOMPROBANTE", "DEVOLUCION", "CODDEVOLUCION =" & TextBox4.Tag & " -----", 1, 1)
        Dim esElectronico As Integer = funcion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codTipoComprobante, EmpCodigo)

        If funcion.Validar_Tabla("ISNULL(ESTADO,0)", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo) = 1 Then
            Mensaje("Esta NC ya está anulada")
            TextBox3.Focus()
            cmdAnular.Enabled = True
            Exit Sub

        End If

        If esElectronico = 1 Then
            fechaDEV = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHADEVOLUCION,103)", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo)
            ' Se obtiene la diferencia entre la fecha de la anulacion y la fecha original
            diffDays = DateDiff("D", fechaDEV, fech)

            If diffDays > 7 Then
                MsgBox("Supero el Limite de dias validos para la anulacion 168 hrs. (7 DIAS)")
                Exit Sub
            End If
        End If

        If esElectronico Then
            Dim cdcAnulacion As String = funcion.Descripcion_Tabla("CDC", "DEVOLUCIONDE", "CODDEVOLUCION =" & TextBox4.Tag & " -----", 1, 1)
            Dim cancelar = If(inutilizar, Await InutilizarNumero(), Await FacturacionElectronica.Cancelacion.AnularComprobante(
                    cdcAnulacion, Label7.Text, TextBox2.Tag, TextBox4.Text.Trim().Substring(0, 3),
                    FacturacionElectronica.DevolucionDE.getDatosTabla
            ))
            If cancelar = False Then
                ModuloCodigo = "Anular DE no Aprobado"
                If funcion.Descripcion_Tabla("ISNULL(UPPER(ESTADOSET_ANULADO),'')", "DEVOLUCIONDE", "CODDEVOLUCION = " & TextBox4.Tag & " ---", TextBox4.Tag, EmpCodigo) <> "APROBADO" Then
                    If funcion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                        Exit Sub
                    Else
                        Mensaje("El registro no se ha anulado")
                        Exit Sub
                    End If

                End If
            Else
                Dim str_NumeroDevolucion As String = TextBox4.Text
                Dim cdc As String = cdcAnulacion
                Dim codDevolucion As Long = TextBox4.Tag
                ' ENVIO ASINCRONICO DE CORREO
                Task.Run(Sub()
                             Try
                                 Dim strSql As String = "SELECT TC.CODCOMPROBANTESET FROM DEVOLUCION D " &
                                        "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                        "WHERE D.CODDEVOLUCION = " & codDevolucion
                                 Dim codComprobanteSet As String = Convert.ToString(funcion.ExecuteScalar(strSql))
                                 EnviarCorreoAnulacion(codDevolucion, cdc, codComprobanteSet)
                             Catch ex As Exception
                                 Debug.WriteLine("Error al enviar correo de anulación: " & ex.ToString())
                             End Try
                         End Sub)

            End If
        End If


        If sentDevolucion.anular(
                    TextBox4.Tag,
                    codSucursal,
                    dtDetalle,
                    TextBox3.Tag,
                    EmpCodigo,
                    TextBox4.Text,
                    funcion.Validar_Tabla("CODMONEDA", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo),
                    funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo),
                    funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo),
                    funcion.Descripcion_Tabla("'') AS NADA, CONVERT(VARCHAR(10),FECHADEVOLUCION,103", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo),
                    TxtMoneda4.TxtMonedaBase, UsuCodigo
        ) Then
            Mensaje("Comprobante anulado correctamente")
            Limpiar()
        Else
            Mensaje("El registro no se ha anulado")
        End If
        frm.Dispose()
        Me.TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Voids the note's number with the tax authority, which takes it only for a rejected
    ''' document; True when it approved.
    ''' </summary>
    Private Async Function InutilizarNumero() As Task(Of Boolean)
        If funcion.Descripcion_Tabla("ISNULL(UPPER(ESTADOSET), '')", "DEVOLUCIONDE", "CODDEVOLUCION = " & Val(TextBox4.Tag) & " ---", 1, 1) <> "RECHAZADO" Then
            MsgBox("Comprobante no posee estado Rechazado por lo que no se puede inutilizar esta numeración", MsgBoxStyle.Information, "Inutilización")
            Return False
        End If
        Dim numero As String = TextBox4.Text.Trim
        Return Await New InutilizacionRangoComprobanteDE().InutilizarRangoComprobante(numero.Substring(0, 3), SucCodigo,
            CInt(Val(funcion.Descripcion_Tabla("TIMBRADO", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo))), numero.Substring(3, 3), numero.Substring(6), numero.Substring(6),
            funcion.Descripcion_Tabla("ISNULL(SERIE, '')", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo), Label7.Text, DevolucionDE.getDatosTabla.codComprobanteSet,
            CInt(TextBox3.Tag), EmpCodigo, UsuCodigo)
    End Function

End Class
End Namespace
