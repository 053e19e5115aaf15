Option Compare Text

Imports System.Data.SqlClient
Imports Funcion
Imports libComprobantes
Imports SentTransferencia
Imports FacturacionElectronica
Imports SentColor
Imports TxtMoneda
Imports SentPrecioVenta
Imports BD
Imports SentDetallePc
Imports SentInformes
Imports FnFE


Namespace stock
Partial Public Class OrdenTransferencia
    Inherits System.Windows.Forms.Form


    Private Sub MonedaCotizacion()
        Try

            Dim ds5 As New DataSet
            ds5 = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()

            Me.rbCotizacion2Venta.DataBindings.Clear()
            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()

            Me.rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds5, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds5, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds5, "Table.Cotizacion2Venta"))
            Me.rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds5, "Table.Cotizacion2Compra"))

            Me.rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = Me.rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            Me.rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = Me.rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            Me.TextBox15.DataBindings.Add(New Binding("Tag", ds5, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New Binding("Tag", ds5, "Table.MONEDA2"))

        Catch ex As Exception
            Mensaje(ex.Message)
        Finally

            If (TxtMoneda1.Text.Length = 0) Or (TxtMoneda2.Text.Length = 0) Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim ds5 As New DataSet
        ds5 = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.Text = ""
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds5, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Public Sub DecimalMoneda()
        Me.decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
        If Me.decimales = 0 Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = Principal.CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = Me.canDecimales
        TxtMoneda5.TxtMonedaDecimales = Me.canDecimales

        TxtMoneda12.TxtMonedaDecimales = Me.canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = Me.canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = Me.canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = Me.canDecimales
        txtPrecio.TxtMonedaDecimales = Me.canDecimales

    End Sub
    Public Sub DecimalCotizacion()

        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub
    Public Sub DecimalCotizacionProducto()

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo, True) Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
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
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grid As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = grid.HitTest(e.X, e.Y)
            Me.Linea = dgDetalle(hti.Row, 0)
            dgDetalle.Select(hti.Row)

            CargarLinea()

        Catch

        Finally

        End Try


    End Sub


    Private Sub MakeTotales()
        Dim total As Decimal
        Dim precio As Decimal
        Dim cantidad As Decimal
        Dim i As Integer
        Dim item As Integer
        item = detOrdenCompra.Rows.Count

        total = 0

        For i = 1 To item
            precio = detOrdenCompra.Rows(i - 1).Item("COSTO")
            cantidad = detOrdenCompra.Rows(i - 1).Item("CANTIDAD")
            total = total + cantidad * precio

        Next

        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub


    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim codigo As Long
        Dim cantidad1, costo1 As Decimal
        If TextBox9.Text <> "" Then
            codigo = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)

            If TextBox2.Text.Trim <> "" Then

                codigo = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", " CODPRODUCTO IN (SELECT CODPRODUCTO FROM VENTASDETALLE WHERE CODVENTA = " & TextBox2.Tag & ") AND CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                If codigo = 0 Then
                    Mensaje("El producto no figura en la venta...")
                    Me.TextBox9.Text = ""
                    Me.TextBox10.Text = ""
                    Exit Sub
                End If
            End If
            If codigo <> 0 Then
                If Me.EstadoDetalle = 0 Then
                    Me.TxtMoneda3.Text = 1
                    Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                End If

                Dim item As Integer
                Dim i As Integer
                item = detOrdenCompra.Rows.Count
                For i = 1 To item
                    If detOrdenCompra.Rows(i - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                        Mensaje("Este producto ya fue ingresado")
                        Me.TextBox9.Text = ""
                        Me.TextBox10.Text = ""
                        Me.TxtMoneda3.Text = ""
                        Me.TxtMoneda4.Text = ""
                        Me.TxtMoneda5.Text = ""
                        Me.TextBox9.Focus()
                        Exit Sub
                    End If
                Next

                Dim ds3, ds2 As New DataSet

                Me.TextBox9.Tag = codigo

                ds3.Dispose()
                ds3.Clear()

                ds3 = ao.Productos_Datos(codigo, Principal.EmpCodigo)

                Me.LimpiarDatabindsMoneda()
                Me.LimpiarDatabinds()

                Me.TextBox10.DataBindings.Add(New Binding("Text", ds3, "Table.DESPRODUCTO"))
                Me.TextBox10.DataBindings.Add(New Binding("Tag", ds3, "Table.CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", ds3, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", ds3, "Table.PORCENTAJEIVA"))

                Me.LimpiarDatabindsMoneda()
                Me.LimpiarDatabinds()


                Me.DecimalCotizacionProducto()


                Me.CotizacionMonedaProducto()

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                codmoneda = TextBox6.Tag
                cantidad1 = CType(TxtMoneda3.Text, Decimal)
                costo1 = CType(TxtMoneda18.Text, Decimal)
                If (Me.TextBox10.Tag <> TextBox6.Tag) Then
                    Dim precio3, precio4 As Decimal
                    If TxtMoneda15.Text.Length = 0 OrElse TxtMoneda1.Text.Length = 0 OrElse CType(TxtMoneda1.Text, Decimal) = 0 Then
                        Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
                        Exit Sub
                    End If
                    precio3 = CType(TxtMoneda15.Text, Decimal)
                    precio4 = CType(TxtMoneda1.Text, Decimal)
                    costo1 = costo1 * precio3 / precio4
                End If

                TxtMoneda4.TextoSQL(costo1)

            Else
                Me.limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
                Exit Sub
            End If
        Else
            Me.limpiarDetalle()
            Me.cmdGrabar.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        If Me.TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If
        If Me.TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = 0
        End If
        Dim it As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim it1 As Decimal = CType(TxtMoneda4.Text, Decimal)
        TxtMoneda5.TextoSQL(it * it1)
    End Sub


    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim i As Short
        i = Asc(e.KeyChar)
        If i = 13 Then
        End If
        If i = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        MakeTotales()
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox17.Focus()

            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()

            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()

            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox5.Focus()

        End If
        If IsDate(TextBox5.Text) Then
            TextBox5.Text = CDate(TextBox5.Text)
        Else
            Mensaje("La fecha introducida no es válida")
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()

            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()

            Case Keys.Down
                Me.TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()

            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        TxtMoneda1.Text = rbCotizacion1Compra.Tag
        TxtMoneda1.TextoText(TxtMoneda1.Text)

    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        TxtMoneda1.Text = rbCotizacion1Venta.Tag
        TxtMoneda1.TextoText(TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        TxtMoneda2.Text = rbCotizacion2Compra.Tag
        TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        TxtMoneda2.Text = rbCotizacion2Venta.Tag
        TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim i As Short
        i = Asc(e.KeyChar)
        If i = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If i = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim i As Short
        i = Asc(e.KeyChar)
        If i = 13 Then
            txtFocus.Focus()
        End If
        If i = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()

            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        If Me.TxtMoneda3.Text.Length = 0 Then
            Me.TxtMoneda3.Text = 0
        End If
        If Me.TxtMoneda4.Text.Length = 0 Then
            Me.TxtMoneda4.Text = 0
        End If
        Dim it As Decimal = CType(Me.TxtMoneda3.Text, Decimal)
        Dim it1 As Decimal = CType(Me.TxtMoneda4.Text, Decimal)
        TxtMoneda5.TextoSQL(it * it1)
    End Sub

    Private Sub ImprimirComprobante()

        Dim f As New frmMensaje

        f.lblMensaje.Text = "Desea imprimir este Comprobante"
        f.ShowDialog()

        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, TextBox17.Tag)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch

                    Finally
                        dr.Close()
                    End Try
                Catch

                End Try
            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                f.Dispose()
                Exit Sub
            End If

            Mensaje("Imprimiendo Orden...")
            For I As Integer = 1 To 2
                Impfactura(Principal.nomImpresora)
            Next
        End If
        f.Dispose()

    End Sub


    Public Sub Impfactura(ByVal nomImpresora As String)

        Dim sist As New Funcion.Sistema
        Dim infFac As New SentInformes.Informes
        Dim rpTransferencia As New InfOrdenTransferencia
        Dim ubi As String

        ubi = sist.AppPath(False)
        Try
            Dim subumi As String = ubi.Substring(ubi.Length - 3, 3)
            If subumi = "bin" Then
                ubi = ubi.Substring(0, ubi.Length - 4)

            End If

        Finally

        End Try
        ubi = ubi & "\DsBalance.xsd"
        rpTransferencia.SetDataSource(infFac.ImpOrdenTransferencia(ubi, Principal.EmpDescripcion, TextBox1.Text))

        rpTransferencia.PrintOptions.PrinterName = nomImpresora
        rpTransferencia.PrintToPrinter(1, False, 0, 0)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Public Sub buscar()
        Dim ds3 As New DataSet
        buscar_producto()

        TextBox9.DataBindings.Clear()
        ds3.Dispose()
        ds3.Clear()

        ds3 = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)

        TextBox9.DataBindings.Add(New Binding("Text", ds3, "Table.NUMCODIGO"))

    End Sub

    Public Sub buscar_producto()
        Dim f As New BuscarCodigo

        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' " & " + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P" & " INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        f.sentencia_where = "P.CODEMPRESA = "
        f.Text = "Producto"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = f.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        f.Dispose()

    End Sub
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla_Ultimo("ORDENTRANSFERENCIA ", "CONVERT(VARCHAR(10), FECHA, 103)", "CODORDENTRANSFER", "NUMORDEN", "Buscar Orden", "", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True

        End If

    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim r As New BuscarCodigo

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = 0
        r.Text = nombre_tabla
        r.ShowDialog()
        If r.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = r.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar

        End If
        r.Dispose()

    End Sub



    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(i), CompareMethod.Text) = 0 Then
            i = 0
        Else
            If i = 13 Then
                TextBox2.Focus()
            End If
            If i = 42 Then
                i = 0
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox17.Tag = 0
                    TextBox17.Text = ""
                    Me.Label31.Text = ""
                Else
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
                    Me.Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo, True)
                End If
            End If
        End If
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Me.Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox17, Label31, _
               "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
    End Sub

End Class
End Namespace
