Option Compare Text

Imports System.Data.Sql
Imports System.Xml
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System.IO

Namespace stock
Partial Public Class EntregaMercaderiaRemision
    Inherits System.Windows.Forms.Form

    Public Sub ImpEntrega(ByVal nomImpresora As String)
        Dim FNPath As String
        Dim sist As New Funcion.Sistema
        Dim inf As New SentInformes.Informes
        Dim nota As New impNotaRemision()

        FNPath = sist.AppPath(False)
        '--sacamos bin\debug\ de la ruta con el objetivo de saber donde se encuentra la carpeta reportes
        Try
            Dim ExtensionRuta As String = FNPath.Substring(FNPath.Length - 3, 3)
            If ExtensionRuta = "bin" Then
                FNPath = FNPath.Substring(0, FNPath.Length - 4)
            End If
        Finally

        End Try
        '--concatenamos la ruta mas el nombre del esquema: DsBalance.xsd
        FNPath = FNPath & "\DsBalance.xsd"
        '-- llamamos al reporte creado
        Try
            nota.SetDataSource(inf.ImpEntregaMercaderia(FNPath, Principal.EmpCodigo, Principal.EmpDescripcion, Val(TextBox29.Text), TextBox35.Text, Val(TextBox3.Tag), TextBox30.Text))
            nota.PrintOptions.PrinterName = nomImpresora
            nota.PrintToPrinter(1, False, 0, 0)
        Finally
            nota.Close()
            nota.Dispose()
        End Try
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Sub buscar_producto()
        Dim frm As New BuscarCodigo
        Dim Fun_Mod As New Funcion.Funcion

        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        frm.sentencia_where = "P.CODEMPRESA = "
        frm.Text = "Producto"
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.OK Then
            Dim res As parametros
            res = frm.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If
        frm.Dispose()
    End Sub

    Public Sub BuscarXNumero()
        Call MdBuscador.Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", "CODVENTA", "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Buscar Ventas", "ESTADO <> 5 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim frm As New BuscarCodigo
        Dim Fun_Mod As New Funcion.Funcion

        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"
        frm.Text = nombre_tabla
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.OK Then
            Dim res As parametros
            res = frm.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If
        frm.Dispose()



    End Sub
    Public Sub Configuraciones()
        Dim assTemp As System.Reflection.Assembly
        Dim strAssembly As String


        assTemp = System.Reflection.Assembly.GetExecutingAssembly
        strAssembly = assTemp.Location
        Dim miPath As String = strAssembly

        miPath = Path.GetDirectoryName(strAssembly)
        Dim fi As New FileInfo(miPath + "\ElriVo.xml")

        Dim xmldoc As New XmlDocument()

        xmldoc.Load(fi.FullName)

        Dim nodo As XmlNode

        For Each nodo In xmldoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assTemp As System.Reflection.Assembly
        Dim strAssembly As String


        assTemp = System.Reflection.Assembly.GetExecutingAssembly
        strAssembly = assTemp.Location
        Dim miPath As String = strAssembly

        miPath = Path.GetDirectoryName(strAssembly)
        Dim fi As New FileInfo(miPath + "\ElriVo.xml")

        Dim xmldoc As New XmlDocument()

        xmldoc.Load(fi.FullName)

        Dim nodo As XmlNode


        For Each nodo In xmldoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next


        xmldoc.Save(fi.FullName)

    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If

    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()

        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()

        End If
    End Sub

#Region "Informes"
    Public Sub InformeEntregas()

        Dim FNPath As String
        Dim sist As New Funcion.Sistema
        Dim inf As New SentInformes.Informes
        Dim frmVerInf As New VerInformes()

        FNPath = sist.AppPath(False)
        '--sacamos bin\debug\ de la ruta con el objetivo de saber donde se encuentra la carpeta reportes
        Try
            Dim ExtensionRuta As String = FNPath.Substring(FNPath.Length - 3, 3)
            If ExtensionRuta = "bin" Then
                FNPath = FNPath.Substring(0, FNPath.Length - 4)
            End If
        Finally

        End Try

    End Sub
    Private Sub ArmarConsulta()
        condiciones = ""

        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        End If
        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If

        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        End If
        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If

        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' "
        End If
        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If

    End Sub
    Public Function validaciones() As Boolean
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox14.Text) And IsNumeric(TextBox15.Text)) Then
                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If Val(TextBox14.Text) > Val(TextBox15.Text) And TextBox15.Text <> "0" Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox16.Text) And IsNumeric(TextBox18.Text)) Then
                If TextBox16.Text > TextBox18.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If Val(TextBox16.Text) > Val(TextBox18.Text) And TextBox18.Text <> "0" Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If validaciones() Then
            ArmarConsulta()
            Try
                InformeEntregas()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
        limpiar_informe()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As Object, ByVal e As EventArgs)
        GroupBox2.Visible = False
        limpiar_informe()
    End Sub

#End Region
#Region "Ventas Ord Pre"
    Private Sub dgDetVentas_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'agregado para cargar los datos cuando hagan clik con el boton derecho del mouse sobre el datagrid

        Try
            Dim grilla1 As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = grilla1.HitTest(e.X, e.Y)

            Linea_1 = dgDetVentas.Item(myHitTestInfo.Row, 0) 'Numero de Fila
            dgDetVentas.Select(myHitTestInfo.Row)
            CargarLinea1()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Sub
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As EventArgs)
        RadioButton1.Checked = False
        Panel2.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        GroupBox3.Visible = False
    End Sub

    Private Sub dgDetEntregas_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim grilla2 As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = grilla2.HitTest(e.X, e.Y)

            Linea_2 = dgDetEntregas.Item(myHitTestInfo.Row, 0) 'Numero de Fila
            dgDetEntregas.Select(myHitTestInfo.Row)
            CargarLinea2()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub
    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If detEntregaDetVentas.Rows.Count = 0 Then
            Mensaje("No existe registro que eliminar")
        Else
            If TextBox34.Text = "" Then
                Mensaje("Seleccione una linea para eliminar")
            Else
                Dim codigo As String = ""

                codigo = sentEntregaMercaderia.drOrdenPreparacion(Val(TextBox4.Tag))

                If codigo <> "" Then
                    MsgBox("Hay asociadas de este comprobante", , "ATENCION")
                End If

                Dim frm4 As New frmMensaje
                frm4.lblMensaje.Text = "Desea eliminar esta entrega, de este producto y en esta fecha"
                frm4.ShowDialog()
                If frm4.DialogResult = DialogResult.Yes Then
                    If sentEntregaMercaderia.Eliminar(TextBox1.Text, TextBox25.Tag, 4, Principal.EmpCodigo, 0, Principal.UsuCodigo, TextBox28.Text, RTrim(TextBox34.Text), TextBox27.Tag) = True Then
                        Mensaje("Registro eliminado correctamente")
                        CargarDetalle()
                        CargarDetalleVenta()
                        limpiarDetalleEnt()
                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
                frm4.Dispose()
            End If
        End If
    End Sub
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim codigo As String = ""

        codigo = sentEntregaMercaderia.drOrdenPreparacion(Val(TextBox4.Tag))

        If codigo <> "" Then
            MsgBox("Hay asociadas de este comprobante", , "ATENCION")
        End If

        Dim frm4 As New frmMensaje
        frm4.lblMensaje.Text = "Desea eliminar todas las entregas de este producto"
        frm4.ShowDialog()
        If frm4.DialogResult = DialogResult.Yes Then
            If sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), TextBox25.Tag, 2, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, "", "") = True Then
                Mensaje("Registro eliminado correctamente")
                CargarDetalle()
                CargarDetalleVenta()
                limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        frm4.Dispose()
    End Sub
#End Region


    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then

            Dim i As Integer
            For i = 1 To detEntrega.Rows.Count
                detEntrega.Rows(i - 1)("CantidadAEntregar") = detEntrega.Rows(i - 1)("CantidadVentas") - detEntrega.Rows(i - 1)("CantidadEntregada")
                detEntrega.Rows(i - 1)("CantidadEntregada") = detEntrega.Rows(i - 1)("CantidadVentas")
                detEntrega.Rows(i - 1)("Pendientes") = 0
            Next
        Else
            TextBox9.Focus()
        End If
    End Sub
    Private Sub Calculos()
        dr = sentEntregaMercaderia.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text)

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else
            Do While dr.Read

                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)

            Loop

            If TxtMoneda13.Text = "" Then
                TxtMoneda13.Text = 0
            End If

            cantVendida = TxtMoneda3.Text
            cantEntregada = aux3.Text '--Cantidad ya Entregada
            cantEntrega = TxtMoneda13.Text
            cantPendiente = cantVendida - (cantEntrega + cantEntregada)
            '--Si esta asociado a una Orden de Preparacion
            If TextBox38.Tag > 0 Then
                Dim cantOrdenPreparacion As Decimal
                Dim cantEntregas As Decimal
                cantOrdenPreparacion = sentEntregaMercaderia.Producto_Orden(Val(TextBox9.Tag), TextBox38.Tag)
                cantEntregas = sentEntregaMercaderia.Entrega_OrdenT(Val(TextBox9.Tag), TextBox38.Tag)
                If cantOrdenPreparacion < cantEntrega + cantEntregas Then
                    Mensaje("No puede entregar mas de lo ordenado." & vbCrLf & "Verifique!")
                    TxtMoneda13.Text = cantOrdenPreparacion - cantEntregas
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    cantEntrega = Math.Round(cantOrdenPreparacion - cantEntregas, 2)
                    cantPendiente = cantVendida - (cantEntrega + cantEntregada)
                End If
            End If
            If cantVendida < cantEntregada + Math.Abs(cantPendiente) + cantEntrega Then
                Mensaje("No puede entregar mas de lo que vendió...Verifique!!!")
                TxtMoneda2.Text = 0
                TxtMoneda4.Text = 0
                TxtMoneda3.Text = 0
                TextBox8.Text = ""
                TextBox9.Text = ""
                TextBox10.Text = ""
                cantPendiente = detEntrega.Rows(Linea - 1).Item("Pendientes")
                cantEntrega = 0
                cantEntregada = detEntrega.Rows(Linea - 1).Item("CantidadEntregada")
                TxtMoneda13.Focus()

            Else
                If cantEntrega > 0 Then

                    detEntrega.Rows(Linea - 1).Item("CantidadAEntregar") = cantEntrega
                    detEntrega.Rows(Linea - 1).Item("CantidadEntregada") += cantEntrega
                    detEntrega.Rows(Linea - 1)("Pendientes") = cantPendiente

                    detEntrega.Rows(Linea - 1).Item("TotalEntrega") = cantEntregada + cantEntrega

                End If
            End If
        End If
        dr.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox3.Visible = True
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Panel2.Visible = False
        TextBox34.Text = ""
    End Sub
End Class
End Namespace
