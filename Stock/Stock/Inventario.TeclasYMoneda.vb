Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports stock.Principal

Namespace stock
Partial Public Class Inventario
    Inherits System.Windows.Forms.Form


    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Enter Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda3.Focus()

            Case Keys.Down

        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If Me.cmdGrabar.Enabled And Not TextBox3.Tag = 0 Then
            nomImpresora = ""
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, TextBox2.Tag)

                Try
                    While (dr.Read())
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            numero = dr("ultimo") + 1
                            TextBox4.Text = numero
                        End If
                        nomImpresora = dr("impresora")
                    End While
                Catch ex As Exception
                    Mensaje(ex.Message)
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
                Mensaje(ex.Message)
            End Try

        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Then

                If TextBox4.Text.Length > 0 Then
                    Dim codcomprob As Long
                    codcomprob = TextBox3.Tag

                    Dim codprod As Long = sentFuncion.Validar_Tabla("CODInventario", "Inventario", "NUMInventario", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & Val(codcomprob) & " AND CODSUCURSAL = " & Val(TextBox2.Tag) & " ")

                    If Not codprod <= 0 Then
                        Mensaje("Comprobante de Inventario ya Existe")
                        TextBox4.Focus()
                    Else


                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet()
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            MonedaCotizacion()

        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet()
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)


        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL("")
            TxtMoneda2.TextoSQL("")
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then

            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If

        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim grid As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            If dtArchivo.Rows.Count = 0 Then
                CargarLinea()
            Else
                If dgDetalle.IsSelected(hti.Row) Then
                    Mensaje("Los productos Ingresados desde un Archivo, no pueden modificarse")

                End If
            End If

        Catch
        Finally
        End Try
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Text = "" Then


            Dim codprod As Long
            codprod = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")

            If Not codprod = 0 Then
                If (EstadoDetalle = 0) Then
                    TxtMoneda3.Text = 1
                End If
                For i As Integer = 1 To detInventario.Rows.Count

                    If (EstadoDetalle = 2) And (Not i = Me.Linea) Then
                        'Buscamos que el producto no esta mas ingreso en el detalle
                        If detInventario.Rows(i - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Me.Linea = i
                            Dim cantidadExistente As Decimal = detInventario.Rows(i - 1)("Cantidad")
                            Dim cantidadIngreso As Decimal = TxtMoneda3.Text
                            TxtMoneda3.Text = cantidadExistente + cantidadIngreso
                            Exit For
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detInventario.Rows(i - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Me.Linea = i
                            Dim cantidadExistente As Decimal = detInventario.Rows(i - 1)("Cantidad")
                            Dim cantidadIngreso As Decimal = TxtMoneda3.Text
                            TxtMoneda3.Text = cantidadExistente + cantidadIngreso
                            Exit For

                        End If
                    End If
                Next

                TextBox10.Text = ""
                TextBox10.Tag = 0
                TextBox9.Tag = codprod
                dt = sentInventario.Productos_Datos(codprod, EmpCodigo, TextBox2.Tag, tipocliente, TextBox6.Tag).Tables(0)
                TextBox10.Text = dt.Rows(0)("DESPRODUCTO")
                TextBox10.Tag = dt.Rows(0)("CODMONEDA")
                TxtMoneda4.Text = dt.Rows(0)("ULTIMOCOSTO")
                TxtMoneda18.Text = dt.Rows(0)("ULTIMOCOSTO")
                TxtMoneda19.Text = dt.Rows(0)("PORCENTAJEIVA")
                TxtMoneda20.Text = dt.Rows(0)("COHEFICIENTEIVA")
                TxtMoneda21.Text = dt.Rows(0)("PORCENTAJEDESCUENTO")
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                precioInventariolista = TxtMoneda4.Text


                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()
                If TextBox10.Tag <> TextBox6.Tag Then
                    If Not IsNumeric(TxtMoneda15.Text) OrElse Not IsNumeric(TxtMoneda1.Text) OrElse CDec(TxtMoneda1.Text) = 0 Then
                        Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
                    Else
                        Dim valorCosto As Decimal = TxtMoneda4.Text
                        Dim valorCoheficientemoneda As Decimal = TxtMoneda15.Text
                        Dim valorCotizacionMonedasistema As Decimal = TxtMoneda1.Text
                        Dim total As New Decimal
                        total = valorCosto * valorCoheficientemoneda
                        total = total / valorCotizacionMonedasistema
                        TxtMoneda4.Text = total
                        TxtMoneda4.DataBindings.Clear()
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    End If
                End If

                If TxtMoneda4.Text = 0 Then
                    Dim textoMensaje As String = "Ingrese el Costo... !!"
                    MsgBox(textoMensaje, MsgBoxStyle.Critical, "Mensaje")
                    TextBox9.Focus()
                Else

                End If
            Else
                Mensaje("El Producto no existe.. Verifique!!")
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            Me.cmdGrabar.Focus()

        End If
    End Sub

    Private Sub CotizacionMonedaProducto()
        Dim ds As New DataSet()
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&Grabar Mod." Then
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cantidad As Decimal = TxtMoneda3.Text
                Dim precio As Decimal = TxtMoneda4.Text
            End If
        End If
    End Sub


    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                TextBox5.Focus()

            Case Keys.Down
                TextBox3.Focus()

        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down

                TextBox4.Focus()

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()

        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If TextBox13.Text.Trim = "1" Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If
    End Sub


    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                RadioButton1.Focus()

        End Select
    End Sub

    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then

            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                RadioButton2.Focus()

        End Select
    End Sub

    Private Sub RadioButton2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                RadioButton1.Focus()

            Case Keys.Down
                txtFocus.Focus()

        End Select
    End Sub


    Private Sub Inventario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim filePath As String = asm.Location
        Dim fileDirectory As String = filePath
        fileDirectory = Path.GetDirectoryName(filePath)
        Dim file As New FileInfo(fileDirectory & "\ElriVo" & ".xml")
        Dim doc As New XmlDocument()

        doc.Load(file.FullName)
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then

                If (node.Attributes.GetNamedItem("key").Value = "Inventario") Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If (node.Attributes.GetNamedItem("key").Value = "InventarioColor1") Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If

                If (node.Attributes.GetNamedItem("key").Value = "InventarioColor2") Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If


            End If
        Next
        doc.Save(file.FullName)
        Dim texto As String
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla_Ultimo("INVENTARIO I INNER JOIN SUCURSAL S ON I.CODSUCURSAL = S.CODSUCURSAL ", "RTRIM(I.NUMINVENTARIO) " & " + ' - ' + CASE I.TIPOINVENTARIO WHEN 1 THEN 'GENERAL' ELSE 'PARCIAL' END " & " +  ' - ' + LTRIM(RTRIM(S.DESSUCURSAL))", "I.CODINVENTARIO", "CONVERT(VARCHAR(10), I.FECHAINVENTARIO, 103)", "Inventarios ", "I.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub

    Sub BuscarXNumero()

        Dim buscar As New BuscarCodigo
        Dim buscarFuncion As New Funcion.Funcion
        Principal.CodigoBus = "CODINVENTARIO"
        Principal.NumCodigoBus = "NUMINVENTARIO"
        Principal.DescripcionBus = "CONVERT(VARCHAR(10), FECHAINVENTARIO, 103)"
        Principal.NombretablaBus = "INVENTARIO"
        buscar.Text = "Compras"
        buscar.ShowDialog()
        If buscar.DialogResult = DialogResult.OK Then

            Dim parametro As parametros
            parametro = buscar.ResultadoBusqueda
            TextBox1.Text = parametro.CodBuscar

            AsignarDataBindsBuscar(parametro.CodBuscar)
            CargarDatos = True
            CargarDetalle()
        End If
        buscar.Dispose()

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If CheckBox1.Checked Then
                TextBox8.Text = 1
            Else
                TextBox8.Text = 0
            End If
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&Grabar Mod." Then
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cantidad As Decimal = TxtMoneda3.Text
                Dim precio As Decimal = TxtMoneda4.Text
            End If
        End If
    End Sub

End Class
End Namespace
