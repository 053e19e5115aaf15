Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports FacturacionElectronica
Imports System.Xml
Imports System.IO
Imports System.Reflection

Namespace stock
Public Class AnularDevolucionVenta

    Private sentDevolucion As New SentDevolucion.Devolucion
    Private ZalroRex As New ZalroRex.Cobranzas
    Private funcion As New Funcion.Funcion
    Private sentAuditoria As New SentAuditoria.Auditoria

    Private codSucursal As Long
    Private dtDetalle As New DataTable("DETALLE")
    Private color1 As String
    Private color2 As String
    Private dr As SqlDataReader

#Region "Colores"

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim MyBrush As Brush
        Try
            MyBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(MyBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not MyBrush Is Nothing Then
                MyBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#End Region

#Region "Load"

    Private Sub AnularDevolucionVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox4.Focus()
        AddHandler KeyPress, AddressOf Salir

    End Sub

#End Region

#Region "Metodos"

    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim obj As New Funcion.Funcion
        Dim tam1 As Single = CSng(Principal.TAMANO1 + 0.25)
        Dim tam2 As Single = CSng(Principal.TAMANO2 + 0.25)
        Dim tam3 As Single = CSng(Principal.TAMANO3 + 0.25)
        Dim tam4 As Single = CSng(Principal.TAMANO4 + 0.25)
        Dim tam5 As Single = CSng(Principal.TAMANO5 + 0.25)
        For Each oControl As Control In elControl.Controls
            If oControl.GetType.Name = "TextBox" Or oControl.GetType.Name = "Fecha" Or oControl.GetType.Name = "TxtConta" Or oControl.GetType.Name = "TxtMoneda" Or oControl.GetType.Name = "ComboBox" Or oControl.GetType.Name = "FlatComboBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(obj.ColorRed(Principal.CONCOLOR1), obj.ColorGreen(Principal.CONCOLOR1), obj.ColorBlue(Principal.CONCOLOR1))
            End If
            If oControl.GetType.Name = "LinkLabel" Or oControl.GetType.Name = "Label" Or oControl.GetType.Name = "GroupBox" Or oControl.GetType.Name = "RadioButton" Or oControl.GetType.Name = "Panel" Or oControl.GetType.Name = "FlatCheckBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(obj.ColorRed(Principal.CONCOLOR2), obj.ColorGreen(Principal.CONCOLOR2), obj.ColorBlue(Principal.CONCOLOR2))
            End If
            If oControl.GetType.Name = "CheckBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(obj.ColorRed(Principal.CONCOLOR4), obj.ColorGreen(Principal.CONCOLOR4), obj.ColorBlue(Principal.CONCOLOR4))
            End If
            If oControl.GetType.Name = "Button" Then
                oControl.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(obj.ColorRed(Principal.CONCOLOR3), obj.ColorGreen(Principal.CONCOLOR3), obj.ColorBlue(Principal.CONCOLOR3))
            End If
            If oControl.GetType.Name = "Fecha" Then
                CType(oControl, Fecha.Fecha).Separador = Principal.FORMATOFECHA.Substring(2, 1)
                oControl.Refresh()
            End If
            If oControl.GetType.Name = "DataGrid" Then
                oControl.Font = New Font("Microsoft Sans Serif", tam5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(obj.ColorRed(Principal.CONCOLOR3), obj.ColorGreen(Principal.CONCOLOR3), obj.ColorBlue(Principal.CONCOLOR3))
                CType(oControl, DataGrid).CaptionFont = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                CType(oControl, DataGrid).HeaderFont = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            End If
        Next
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
        TxtMoneda4.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label7.Text = ""
        codSucursal = 0
        TextBox3.Text = "NCE"
        TextBox3_Validated(Nothing, Nothing)

        TextBox4.Focus()

    End Sub

    Private Sub Configuraciones()
        Dim asm As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim sXMLPath As String = (asm.Location())
        sXMLPath = Path.GetDirectoryName(sXMLPath)
        Dim fi As New IO.FileInfo(sXMLPath & "\ElriVo.xml")
        Dim doc As New XmlDocument()

        doc.Load(fi.FullName)

        For Each xN As XmlNode In doc("configuration")("Usuario")

            If xN.Name = "add" Then
                If xN.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xN.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If xN.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName((xN.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If xN.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName((xN.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next

    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim asm As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim sXMLPath As String = (asm.Location())
        sXMLPath = Path.GetDirectoryName(sXMLPath)
        Dim fi As New IO.FileInfo(sXMLPath & "\ElriVo.xml")
        Dim doc As New XmlDocument()

        doc.Load(fi.FullName)

        For Each xN As XmlNode In doc("configuration")("Usuario")

            If xN.Name = "add" Then
                If xN.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        xN.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xN.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xN.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xN.Attributes.GetNamedItem("value").Value = color1
                End If
                If xN.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xN.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next
        doc.Save(fi.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nKeyAscii As Short = Asc(e.KeyChar)

        'Al presionar la tecla esc se cierra esta pantalla
        If (nKeyAscii = 27) Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    Public Sub CargarDetalle()
        dtDetalle = sentDevolucion.DsRecorrerDescripcionA(Val(TextBox4.Tag))
    End Sub

#End Region

#Region "Buscadores"

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)

        'Al presionar la tecla enter la siguiente funcion es codigo
        If (nKeyAscii = 13) Then
            TextBox4.Focus()
        End If

        If (nKeyAscii = 42) Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If (nKeyAscii = 0) Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)

        'Al presionar la tecla enter la siguiente funcion es codigo
        If (nKeyAscii = 13) Then
            TextBox2.Focus()
        End If

        If (nKeyAscii = 42) Then
            Buscar_Tabla("DEVOLUCION D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL", "CONVERT(VARCHAR(10),D.FECHADEVOLUCION,103)", "D.CODDEVOLUCION", "D.NUMDEVOLUCION", "Buscar Comprobante de Devolución", "ISNULL(D.ESTADO,0) = 0 AND D.CODCOMPROBANTE = " & TextBox3.Tag & " AND D.CODEMPRESA = ", "", "", "S.DESSUCURSAL", "SUCURSAL")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Tag = Val(Campo_clave_tablas)
                TextBox4.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If (nKeyAscii = 0) Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)

        'Al presionar la tecla enter la siguiente funcion es codigo
        If (nKeyAscii = 13) Then
            cmdAnular.Focus()
            e.Handled = True
        End If

        If (nKeyAscii = 42) Then
            Buscar_Tabla("MOTIVOEMISION", "DESMOTIVOEMISION", "CODMOTIVOEMISION", "NUMMOTIVOEMISION", "Buscar Motivo Anulacion", "CODTIPOMOTIVO = 0 AND 1 = ")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If (nKeyAscii = 0) Then e.Handled = True
    End Sub

#End Region

#Region "Mensaje"

    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)

        If mensaje_a_desplegar <> "0" Or mensaje_a_desplegar = "" Then

            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupGosth = True
            Me.WinPopup1.WinPopupAutoHide = True

        End If

    End Sub

#End Region

#Region "KeyDown, Validated, textChanged"

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim etiqueta As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, etiqueta, "CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", "ISNULL(ESTADO,0) IN(0, 1) AND NUMDEVOLUCION", EmpCodigo))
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

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> "" Then
            If funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox2.Text, EmpCodigo) <> 0 Then
                TextBox2.Tag = funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox2.Text, EmpCodigo)
                TextBox2.Text = funcion.Descripcion_Tabla("NUMMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox2.Tag, EmpCodigo)
                Label7.Text = funcion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox2.Tag, EmpCodigo)
            Else
                Mensaje("EL MOTIVO NO CORRESPONDE PARA UNA ANULACION")
            End If
        End If
    End Sub

#End Region

#Region "Botones"

    Private Async Sub Anular()
        Dim fecha_sistema As String = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        Dim dias As Long = 0
        Dim feDevolucion As String = ""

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
        Dim CodComp As Integer = funcion.Descripcion_Tabla("CODCOMPROBANTE", "DEVOLUCION", "CODDEVOLUCION =" & TextBox4.Tag & " -----", 1, 1)
        Dim Electronico As Integer = funcion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComp, 1)

        If Electronico = 1 Then
            feDevolucion = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHADEVOLUCION,103)", "DEVOLUCION", "CODDEVOLUCION", TextBox4.Tag, EmpCodigo)
            dias = DateDiff("D", feDevolucion, fecha_sistema)
            If (dias > 7) Then
                MsgBox("Supero el Limite de dias validos para la anulacion 168 hrs. (7 DIAS)")
                Exit Sub
            End If
        End If

        Dim frmMensaje As New frmMensaje

        frmMensaje.lblMensaje.Text = "Desea anular el Comprobante"

        frmMensaje.ShowDialog()

        If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

            If Electronico = 1 Then

                Dim cdc As String = funcion.Descripcion_Tabla("CDC", "DEVOLUCIONDE", "CODDEVOLUCION =" & TextBox4.Tag & " -----", 1, 1)

                If Not Await FacturacionElectronica.Cancelacion.AnularComprobante(cdc, Label7.Text, CInt(TextBox2.Tag), TextBox4.Text.Trim.Substring(0, 3), DevolucionDE.getDatosTabla) Then
                    ModuloCodigo = "Anular DE no Aprobado"

                    If funcion.Descripcion_Tabla("ISNULL(UPPER(ESTADOSET_ANULADO),'')", "DEVOLUCIONDE", "CODDEVOLUCION = " & TextBox4.Tag & " ---", TextBox4.Tag, EmpCodigo) <> "APROBADO" Then
                        If funcion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                            frmMensaje.Dispose()
                            Exit Sub
                        End If

                        If MsgBox("Este comprobante no se pudo anular o ya se encuentra anulado en la SET" & vbNewLine & "Esta seguro que desea anular este comprobante de igual forma?", MsgBoxStyle.YesNo, "Anulacion Rechazada") = vbYes Then
                            Dim objbd As BD.ABD = New BD.ABD
                            Dim cn As SqlConnection = objbd.Abrir
                            Dim cms As SqlCommand = cn.CreateCommand
                            Try
                                sentAuditoria.InsertarMovimiento("Anular DE no Aprobado", SucCodigo, TextBox3.Text, TextBox4.Text, "", "", "", "", Now.ToShortDateString, "ANULACION DE FORZADA SIN ESTADO", TxtMoneda4.TxtMonedaBase, "", 0, 0, 1, UsuCodigo, EmpCodigo, cms)
                            Catch ex As Exception
                                cn.Close()
                                cms.Dispose()
                                frmMensaje.Dispose()
                                Mensaje("No se pudo registrar la auditoria: " & ex.Message)
                                Exit Sub
                            End Try

                            cn.Close()
                            cms.Dispose()
                        Else
                            frmMensaje.Dispose()
                            Exit Sub
                        End If

                    End If

                End If

            End If
            If funcion.Validar_Tabla("ISNULL(ESTADO,0)", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo) = 1 Then
                Mensaje("Esta NC ya está anulada")
                TextBox3.Focus()
                cmdAnular.Enabled = True
                frmMensaje.Dispose()
                Exit Sub
            End If

            If sentDevolucion.anular2(TextBox4.Tag, codSucursal, _
                                        dtDetalle, TextBox3.Tag, EmpCodigo, TextBox4.Text, funcion.Validar_Tabla("CODMONEDA", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, CONVERT(VARCHAR(10),FECHADEVOLUCION,103", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo), TxtMoneda4.TxtMonedaBase, UsuCodigo, Label7.Text) Then
                Mensaje("Comprobante anulado correctamente")
                Limpiar()
            Else
                Mensaje("El registro no se ha anulado")
            End If
        End If
        frmMensaje.Dispose()
        TextBox3.Focus()

    End Sub

#End Region

End Class
End Namespace
