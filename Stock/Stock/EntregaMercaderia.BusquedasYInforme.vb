Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class EntregaMercaderia
    Inherits System.Windows.Forms.Form

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled = True Then
            Dim codVenta As Long
            Dim NroVenta As String
            Dim anchosi As Boolean
            Dim cantocom, cantocant As Long
            anchosi = True
            cantocom = 0
            cantocant = 0

            If TextBox4.Text = "" Then
                Call Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            If TextBox4.Text.Trim.Length = 21 Then
                Dim nroComprobante As String = TextBox4.Text.Substring(0, 13)
                Dim nroTimbrado As String = Mid(TextBox4.Text.Trim, 14, 21)
                TextBox4.Text = nroComprobante
                codVenta = TextBox3.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, Principal.EmpCodigo & " AND NROTIMBRADO = '" & Replace(nroTimbrado, "'", "''") & "' " & " AND CODCOMPROBANTE = " & codVenta & " ", True)
                TextBox1.Text = existeCompro
                TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENTA,103)", "VENTAS", "CODVENTA", existeCompro, Principal.EmpCodigo, True)
                Try
                    TextBox29.Text = ""
                    '****MODIFICACION 05.06.2013******
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read()
                            nroComprobante = dr.Item("ultimo") + 1

                            nomImpresora = dr.Item("impresora")
                            If cmdGrabar.Text = "&Grabar" Then
                                TextBox29.Text = nroComprobante
                            End If
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
                dr = sentEntregaMercaderia.drDetalleVentas3(Val(TextBox1.Text), 1)

                While dr.Read()
                    If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGADA") Then
                        cantocom = cantocom + 1
                    Else
                        cantocant = cantocant + 1
                        anchosi = False
                    End If
                End While
                dr.Close()
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, Principal.EmpCodigo, True) = 1 Then
                    Call Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                Else
                    If anchosi = False Then
                        NroVenta = TextBox1.Text
                        Call AsignarDataBindsBuscar(NroVenta, 1)
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox30.Text = Format(Now, "dd/MM/yyyy")
                        End If
                        Call DeshabilitarBotones()
                        CheckBox1.Focus()
                    Else
                        Call Mensaje("Este comprobante ya fue entregado en su totalidad")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    End If
                End If
            Else

                codVenta = TextBox3.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' " & " AND CODCOMPROBANTE = " & codVenta & " ", True)
                TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' " & " AND CODCOMPROBANTE = " & codVenta & " ", True)
                dr = sentEntregaMercaderia.drDetalleVentas3(Val(Me.TextBox1.Text), 1)
                While dr.Read()
                    If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGADA") Then
                        cantocom = cantocom + 1

                    Else
                        cantocant = cantocant + 1
                        anchosi = False
                    End If
                End While
                dr.Close()
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, Principal.EmpCodigo, True) = 1 Then
                    Call Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                Else
                    If anchosi = False Then
                        NroVenta = TextBox1.Text
                        Call AsignarDataBindsBuscar(NroVenta, 1)
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox30.Text = Format(Now, "dd/MM/yyyy")
                        End If
                        Call DeshabilitarBotones()
                        CheckBox1.Focus()
                    End If
                End If
            End If
        Else
        End If
    End Sub

    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, Principal.EmpCodigo, True)

        If decimales = 0 Then
            Me.canDecimales = CInt(0)
        Else
            Me.canDecimales = CInt(Principal.CANDECIMALESIMPORTE)
        End If

    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown

        Dim command As DialogResult

        If e.KeyCode = Keys.Delete Then
            command = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If command = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        Try
            Dim dg As DataGrid
            dg = CType(sender, System.Windows.Forms.DataGrid)
            'detectamos en que punto se hizo click
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Me.Linea = CInt(dgDetalle.Item(hti.Row, 0))
            dgDetalle.Select(hti.Row)
            Call CargarLinea()
        Catch
        Finally
        End Try

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated


    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    Public Sub buscar_producto()
        Dim buscador As New BuscarCodigo
        Dim clFun As New Funcion.Funcion
        '*******ASIGNO A LAS VARIABLES DE MODULO PARA QUE BUSQUE 
        '*******EN BASE A UNA INSTRUCCION SQL
        Campo_clave_tablas = CStr(0)
        '*******ASIGNO A LAS VARIABLES DE MODULO DEL FORM PARA QUE BUSQUE 
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscador.sentencia_where = "P.CODEMPRESA = "
        buscador.Text = "Producto"
        buscador.ShowDialog()
        If buscador.DialogResult = DialogResult.OK Then
            Dim parametro1 As parametros
            parametro1 = buscador.ResultadoBusqueda
            Campo_clave_tablas = parametro1.CodBuscar
        End If

        buscador.Dispose()
    End Sub

    Public Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("VENTAS V", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "(RTRIM(V.NUMVENTA) + ' - ' + CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Buscar Ventas", _
                                          "(SELECT COUNT(A.CODVENTA) FROM VENTASENTREGA A where V.CODVENTA=A.CODVENTA) > 0 AND V.ESTADO = 0 AND V.CODEMPRESA = ", "", "", _
                                          "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_clave_tablas
            Call AsignarDataBindsBuscar(Campo_clave_tablas, 0)
        End If
    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscador As New BuscarCodigo
        Dim clFun As New Funcion.Funcion
        Campo_clave_tablas = CStr(0)
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        buscador.Text = nombre_tabla
        buscador.ShowDialog()
        If buscador.DialogResult = DialogResult.OK Then
            Dim parametro1 As parametros
            parametro1 = buscador.ResultadoBusqueda
            Campo_clave_tablas = parametro1.CodBuscar
        End If

        buscador.Dispose()
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim vNumb As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"
        If InStr(vNumb, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If

            If KeyAscii = 42 Then
                KeyAscii = 0
                Call buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, Principal.EmpCodigo, True)
            End If
        End If
    End Sub

    Public Sub Configuraciones()
        Dim ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = ensamblado.Location ' ruta ensamblado
        Dim FileTime As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Path) & "\ElriVo.xml")

        ' Xml Doc
        Dim xmlProcess As New XmlDocument
        xmlProcess.Load(FileTime.FullName)

        Dim root As XmlNode
        For Each root In xmlProcess("configuration")("Usuario")
            If root.Name = "add" Then
                If root.Attributes.GetNamedItem("key").Value = "EntregaMercaderia" Then

                    If root.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If root.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(root.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If root.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(root.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = ensamblado.Location ' ruta ensamblado
        Dim FileTime As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Path) & "\ElriVo.xml")

        ' Xml Doc
        Dim xmlProcess As New XmlDocument
        xmlProcess.Load(FileTime.FullName)

        Dim root As XmlNode
        For Each root In xmlProcess("configuration")("Usuario")
            If root.Name = "add" Then
                If root.Attributes.GetNamedItem("key").Value = "EntregaMercaderia" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        root.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        root.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If root.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaColor1" Then
                    root.Attributes.GetNamedItem("value").Value = Color1
                End If
                If root.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaColor2" Then
                    root.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlProcess.Save(FileTime.FullName)

    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        End If

    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            TxtMoneda2.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
            TxtMoneda2.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TxtMoneda2.Focus()
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text <> "" Then

            Dim codProducto As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo, True)
            If codProducto <> 0 Then
                Call CargarLinea()
            Else
                Call Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
            End If
        Else
        End If

    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        If KeyAscii = 42 And TextBox9.ReadOnly = False Then
            If cmdGrabar.Enabled Then
                Call BuscarProductos()
            End If
            e.Handled = True
        End If
    End Sub

    Public Sub BuscarProductos()
        Buscar_Tabla_Ultimo(" PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", _
                                          "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", _
                                          "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", _
                                          "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas

        End If
    End Sub

    Private Sub CheckBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                If CheckBox1.Checked Then
                    cmdGrabar.Focus()
                Else
                    CheckBox1.Focus()
                End If


        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim vNumb As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"
        If InStr(vNumb, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If

            If KeyAscii = 42 Then
                KeyAscii = 0
                Call buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
                TextBox8.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Public Sub InformeEntregas()

        Dim appPath As String
        Dim clsFu As New Funcion.Sistema
        Dim clsInf As New SentInformes.Informes
        Dim gf As New VerInformes

        appPath = clsFu.AppPath(False)

        Try
            Dim str As String = appPath.Substring(appPath.Length - 3, 3)

            If str = "bin" Then
                appPath = appPath.Substring(0, appPath.Length - 4)
            End If
        Finally
        End Try

    End Sub

    Private Sub ArmarConsulta()
        Condiciones = ""
        'Codigo de Linea
        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            Condiciones = Condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            Condiciones = Condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        End If
        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            Condiciones = Condiciones & "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        'SubLinea
        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            Condiciones = Condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            Condiciones = Condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        End If
        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            Condiciones = Condiciones & "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If

        'numero de Comprobante
        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            Condiciones = Condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            Condiciones = Condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' "
        End If
        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            Condiciones = Condiciones & "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
    End Sub

End Class
End Namespace
