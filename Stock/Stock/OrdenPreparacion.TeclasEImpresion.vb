Option Compare Text

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Funcion
Imports SentInformes
Namespace stock
Partial Public Class OrdenPreparacion
    Inherits System.Windows.Forms.Form

#Region "COMANDOS"

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub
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

    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox35,
                                                                          Label57, "CODCOMPROBANTE",
                                                                          "TIPOCOMPROBANTE", "DESCOMPROBANTE",
                                                                          "NUMTIPOCOMPRO", CStr(EmpCodigo)))
        If TextBox35.Text.Length > 0 Then
            If Not TextBox35.Tag = 0 Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If

            End If
        End If
    End Sub

    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            If Not TextBox29.Tag = 0 Then
                If sentFuncion.Validar_NumCodigo("NUMORPREPARACION", "ORDENPREPARACION", "NUMORPREPARACION = '" & Replace(TextBox29.Text.Trim, "'", "''") & "' " &
                                     " and CODSUCURSAL = " & Principal.SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                    Mensaje("El número de comprobante ya existe." & vbCrLf & "Verifique rango de comprobante.")
                    TextBox29.Focus()
                    Exit Sub
                Else
                    TextBox30.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        If RTrim(TextBox30.Text) = "" Then
            Mensaje("Ingrese la Fecha de Orden de Preparación")
            TextBox30.Focus()
            Exit Sub
        End If
        If cmdGrabar.Enabled = True Then
            If Not TextBox29.Tag = 0 Then
                If sentFuncion.Validar_NumCodigo("NUMORPREPARACION", "ORDENPREPARACION", "NUMORPREPARACION = '" & Replace(TextBox29.Text.Trim, "'", "''") & "' " &
                                     " AND FECHAORPREPARACION = '" & Replace(TextBox30.Text, "'", "''") & "' and CODSUCURSAL = " & Principal.SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                    Mensaje("El número de comprobante ya existe." & vbCrLf & "Verifique rango de comprobante.")
                    TextBox29.Focus()
                    Exit Sub
                Else
                    TextBox32.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        If TextBox32.Tag = 0 Then
            If MessageBox.Show("Seleccione el punto de preparación. Desea ver el buscador?", "ATENCIÓN", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                TextBox32.Focus()
                SendKeys.Send("{*}")
            Else
                TextBox32.Focus()
            End If

        Else
            TextBox32.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "PC",
                                                          "IP= '" & Replace(TextBox32.Text, "'", "''") & "' AND CODSUCURSAL", TextBox32.Tag, EmpCodigo, True)
            If TextBox32.Tag <> 0 Then

                Dim codigo As String = TextBox1.Text
                AsignarDataBindsBuscar(codigo)

                Label53.Text = sentFuncion.Descripcion_Tabla("rtrim(NOMBRE) + ' ' + rtrim(DESCRIPCION)",
                                                               "PC", "IP= '" & Replace(TextBox32.Text, "'", "''") & "' AND CODSUCURSAL",
                                                               TextBox32.Tag, Principal.EmpCodigo, True)
                If detPreparar.Rows.Count > 0 Then
                    For index As Integer = 0 To detPreparar.Rows.Count - 1
                        detPreparar.Rows(index).Item("DEPOSITO") = TextBox32.Text
                    Next
                End If

            Else
                Mensaje("No existe el Punto de Preparación ingresado para este tipo de Comprobante.")
                Exit Sub
            End If
            If TextBox32.Text.Trim.Length = 0 Then Mensaje("Debe ingresar el Punto de Preparación para la Orden.")
        End If
    End Sub

    Public Sub DecimalMoneda()
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, EmpCodigo, True))

        If decimales = 0 Then
            canDecimales = 0
        Else

            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = True Then

            Try
                Dim mygrid As System.Windows.Forms.DataGrid
                Dim detalle As DataGrid.HitTestInfo
                Dim contDetalle As Integer
                mygrid = CType(sender, DataGrid)
                detalle = mygrid.HitTest(e.X, e.Y)
                contDetalle = detalle.Row
                Linea = CInt(dgDetalle.Item(detalle.Row, 0))
                dgDetalle.Select(detalle.Row)
                Dim Columna As Integer ' Este Columna representaria el nº de la columna
                Dim cantAPrepar As Decimal
                Dim CodArticulo As Integer

                Columna = detalle.Column
                If detPreparar.Rows(detalle.Row).Item("TotalPrep") = False And Columna = 9 Then
                    cantAPrepar = detPreparar.Rows(detalle.Row).Item("PendientePreparar")
                    CodArticulo = detPreparar.Rows(detalle.Row).Item("Codproducto")
                    cantVendida = detPreparar.Rows(detalle.Row).Item("CantidadVendida")
                    cantPreparada = detPreparar.Rows(detalle.Row).Item("CantidadPreparada")
                    cantApreparar = detPreparar.Rows(detalle.Row).Item("PendientePreparar")
                    cantEntrega = detPreparar.Rows(detalle.Row).Item("CantidadEntregada")
                    cantPendiente = detPreparar.Rows(detalle.Row).Item("PendienteEntregar")
                    cantPendientePrep = detPreparar.Rows(detalle.Row).Item("PendientePreparar")
                    If cantApreparar > cantPendiente Then
                        Mensaje("Debe ingresar una cantidad que no supere la entrega.")
                        Exit Sub
                    End If
                    If cantApreparar > cantPreparada Then
                        Mensaje("Debe ingresar una cantidad que no supere la orden.")
                        Exit Sub
                    End If
                    If cantVendida < cantPreparada Then
                        Mensaje("No puede preparar una cantidad mayor a la orden.")
                        Exit Sub
                    End If
                    detPreparar.Rows(detalle.Row).Item("TotalPrep") = True ' asigna el valor de CheckBox dentro de la DataTable
                Else
                    If detPreparar.Rows(detalle.Row).Item("TotalPrep") = True Then
                        detPreparar.Rows(detalle.Row).Item("TotalPrep") = False ' asigna el valor de CheckBox dentro de la DataTable
                        cantAPrepar = 0
                        CargarLinea()
                    Else
                        CargarLinea()
                    End If
                End If

                If detPreparar.Rows(contDetalle).Item("TotalPrep") = True Then
                    detPreparar.Rows(detalle.Row).Item("CantidadApreparar") = cantAPrepar
                    detPreparar.Rows(detalle.Row).Item("Cantidad") = cantAPrepar
                    detPreparar.Rows(detalle.Row).Item("CanTotalPrep") = cantPreparada
                    detPreparar.Rows(detalle.Row).Item("pendiente") = cantAPrepar - cantPendientePrep
                    dgDetalle.Select(contDetalle)

                Else
                    detPreparar.Rows(detalle.Row).Item("CantidadApreparar") = cantAPrepar
                    detPreparar.Rows(detalle.Row).Item("Cantidad") = cantAPrepar
                    detPreparar.Rows(detalle.Row).Item("CanTotalPrep") = cantPreparada
                    detPreparar.Rows(detalle.Row).Item("pendiente") = cantAPrepar - cantPendientePrep
                    dgDetalle.UnSelect(contDetalle)
                End If
            Catch
            Finally

            End Try

        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda13.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox5.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox35.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox5.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox29.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select

    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox35.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox30.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox29.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox32.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox30.Focus()
            Case System.Windows.Forms.Keys.Down
                CheckBox1.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub CheckBox1_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox32.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox9.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                CheckBox1.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda13.Focus()
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Left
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
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ImprimirComprobante()

        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpOrdenPreparacion(nomImpresora)
            End If
        End If
        msg.Dispose()
    End Sub

    Public Sub ImpOrdenPreparacion(ByVal nomImpresora As String)

        Dim sist As New Funcion.Sistema
        Dim func As New SentInformes.Informes
        Dim impcabcuotas As impOrdenPreparacion
        impcabcuotas = New impOrdenPreparacion
        Dim path As String = sist.AppPath(False)

        Try
            Dim cad As String = path.Substring(path.Length - 3, 3)
            If cad = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path = path & "\DsBalance.xsd"

        impcabcuotas.SetDataSource(func.InfOrdenPreparacion(TextBox1.Text, TextBox29.Text, EmpDescripcion, path))
        impcabcuotas.PrintOptions.PrinterName = nomImpresora
        impcabcuotas.PrintToPrinter(1, False, 0, 0)
        nomImpresora = ""
        Try
            dr = sentdetpc.Ultimo(TextBox35.Tag, TextBox32.Text.Trim, EmpCodigo, TextBox32.Tag)
            Try
                While dr.Read
                    nomImpresora = dr.Item("impresora")
                End While
            Catch
            End Try
        Catch
        Finally
            dr.Close()
        End Try
        If nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora del Depósito")
        Else
            impcabcuotas.PrintOptions.PrinterName = nomImpresora
            impcabcuotas.PrintToPrinter(1, False, 0, 0)
        End If
        impcabcuotas.Close()
        impcabcuotas.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Public Sub buscar_producto()
        Dim b As BuscarCodigo = New BuscarCodigo
        Dim func As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        b.sentencia_where = "P.CODEMPRESA = "
        b.Text = "Producto"
        b.ShowDialog()
        If b.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim r As parametros = b.ResultadoBusqueda

            MdBuscador.Campo_clave_tablas = r.CodBuscar
        End If
        b.Dispose()
    End Sub

    Public Sub BuscarXNumeroPreparado()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V inner join ORDENPREPARACION OPR on V.CODVENTA = OPR.CODVENTA",
                                       "CONVERT(VARCHAR(10), FECHAORPREPARACION, 103)",
                                       "V.CODVENTA",
                                       "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)",
                                       "Buscar Órdenes de Preparación Preparadas Totalmente",
                                       "ESTADO <> 5 AND V.CODEMPRESA = ", "OPR.NUMORPREPARACION, V.CODVENTA, V.NUMVENTA, V.MODALIDADPAGO, V.FECHAVENTA, OPR.FECHAORPREPARACION",
                                       "isnull((select SUM(EM.CANTIDADVENTA)" _
                                                   & "from VENTASDETALLE EM where EM.CODVENTA = V.CODVENTA), 0) - " _
                                       & "isnull((select SUM(EM.CANTIDAD)" _
                                                   & "from ORDENPREPARACION EM where EM.CODVENTA = V.CODVENTA), 0) = 0",
                                       "OPR.NUMORPREPARACION",
                                       "Número Orden",
                                       "CONVERT(VARCHAR(10), FECHAVENTA, 103)",
                                       "Fecha Venta", "", "", "", "", "", "")
        Dim orden As String = ""
        If MdBuscador.Campo_clave_tablas <> "0" Then
            orden = sentFuncion.ExecuteScalar("select ISNULL(MAX(RTRIM(OPR.NUMORPREPARACION)),'')NUMORPREPARACION from ORDENPREPARACION OPR " _
                                          & "inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO " _
                                          & "inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO " _
                                          & "WHERE OPR.CODVENTA = " + MdBuscador.Campo_clave_tablas + "  HAVING ISNULL(SUM(OPR.CANTIDAD),0) = 0 ")
        End If
        If Val(orden) > Val(MdBuscador.Campo1_clave) Then
            MsgBox("Existe una orden mayor...!!!", MsgBoxStyle.Critical, "Cambio de Orden")
            MdBuscador.Campo1_clave = orden
        End If
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas, MdBuscador.Campo1_clave)
        End If
    End Sub

    Public Sub BuscarXNumero()
        MdBuscador.Campo1_clave = InputBox("Ingrese N° de la orden", "Modificar Orden")
        If MdBuscador.Campo1_clave = "" Then
            Exit Sub
        Else
            If Not IsNumeric(MdBuscador.Campo1_clave) Then
                MsgBox("Orden No existe...!!!", MsgBoxStyle.Critical, "Modificar Orden")
                Exit Sub
            End If
            MdBuscador.Campo_clave_tablas = sentFuncion.ExecuteScalar("select ISNULL(CODVENTA,0) FROM ORDENPREPARACION WHERE  NUMORPREPARACION = " + MdBuscador.Campo1_clave + " ")
            If MdBuscador.Campo_clave_tablas = 0 Then
                MsgBox("Orden No existe...!!!", MsgBoxStyle.Critical, "Modificar Orden")
                Exit Sub
            End If
        End If

        Dim orden As String = ""
        Dim terminado As String = ""
        If MdBuscador.Campo_clave_tablas <> "0" Then
            orden = sentFuncion.ExecuteScalar("select ISNULL(max(CONVERT(NUMERIC(20),OPR.NUMORPREPARACION)),'') NUMORPREPARACION from ORDENPREPARACION OPR " _
                                          & "inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO " _
                                          & "inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO " _
                                          & "WHERE OPR.CODVENTA = " + MdBuscador.Campo_clave_tablas + "  /*HAVING ISNULL(SUM(OPR.CANTIDAD),0) = 0*/ ")
        End If
        If Val(orden) > Val(MdBuscador.Campo1_clave) Then
            MsgBox("Existe una orden mayor...!!!", MsgBoxStyle.Critical, "Cambio de Orden")
            MdBuscador.Campo1_clave = orden
        End If
        terminado = sentFuncion.ExecuteScalar("select ISNULL(MAX(RTRIM(OPR.NUMORPREPARACION)),'0')NUMORPREPARACION from ORDENPREPARACION OPR " _
                                          & "inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO " _
                                          & "inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO " _
                                          & "WHERE OPR.CODVENTA = " + MdBuscador.Campo_clave_tablas + " AND OPR.NUMORPREPARACION = " + MdBuscador.Campo1_clave + " HAVING ISNULL(SUM(OPR.PENDIENTE),0)  = 0")
        If terminado > "0" Then
            MsgBox("Orden Terminada...!!!", MsgBoxStyle.Critical, "Orden Terminada")
        End If
        If MdBuscador.Campo1_clave <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas, MdBuscador.Campo1_clave)
        End If
        CheckBox1.Focus()

    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, _
                            ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim b As BuscarCodigo = New BuscarCodigo
        Dim func As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"
        b.Text = nombre_tabla
        b.ShowDialog()
        If b.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim r As parametros = b.ResultadoBusqueda

            MdBuscador.Campo_clave_tablas = r.CodBuscar
        End If
        b.Dispose()

    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TextBox2.Focus()
            Case Keys.Left

        End Select
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Text = "" Then
            EstadoDetalle = 2
            Dim j, cont As Integer
            cont = 0
            For j = 1 To detPreparar.Rows.Count
                If detPreparar.Rows(j - 1).Item("codigo") = TextBox9.Text Then
                    cont = 1
                    Linea = j
                    Exit For
                End If
            Next
            If cont = 0 Then
                Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
            Else
                CargarLinea()
            End If
        Else
            Me.cmdGrabar.Focus()
        End If
    End Sub

    Private Sub CheckBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                If CheckBox1.Checked = True Then
                    Me.cmdGrabar.Focus()
                Else
                    CheckBox1.Focus()
                End If

        End Select
    End Sub

#End Region

End Class
End Namespace
